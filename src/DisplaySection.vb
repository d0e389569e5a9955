Imports Microsoft.VisualBasic
''' <summary>
''' Holds a section's layout settings and one DisplayColumn whose width, index and colour the
''' constructor derives from them.
''' </summary>
Public Class DisplaySection
#Region "Properties"
    Public Property Index As Integer
    Public Property BackgroundColor As Color = Color.White
    Public Property Padding As New Properties.Common.PaddingProperties
    Public Property Border As New Properties.Common.BorderProperties
    Public Property Column As New DisplayColumn
    Public Property ColumnSpacing As Int32 = 16
    Public Property BeginOnNewPage As Boolean
#End Region

#Region "Constructor"
    Public Sub New(ByVal pageWidth As Int32, ByVal padding As Properties.Common.PaddingProperties, ByVal border As Properties.Common.BorderProperties, ByVal columnSpacing As Int32, ByVal index As Integer, ByVal backgroundColor As Color, ByVal beginOnNewPage As Boolean)
        Me.Index = index
        ' Padding and border are stored as passed, replacing the initializer instances. Neither
        ' may be Nothing, since the column width reads them.
        Me.Padding = padding
        Me.Border = border
        Me.ColumnSpacing = columnSpacing
        Me.BackgroundColor = backgroundColor
        Me.BeginOnNewPage = beginOnNewPage
        ' The border width is subtracted twice, once for each side. For example, pageWidth 600
        ' with padding 20 and 20 and LineWidth 2 gives 600 - 20 - 20 - 4 = 556.
        Column.Width = pageWidth - Me.Padding.Left - Me.Padding.Right - Me.Border.LineWidth * 2
        Column.SectionIndex = index
        ' The colour is copied once here, so setting BackgroundColor later does not change the
        ' column's colour.
        Column.BackgroundColor = Me.BackgroundColor
    End Sub
#End Region
End Class
