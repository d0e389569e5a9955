' Stand-in for DevComponents DotNetBar editors (DevComponents.Editors: ComboItem, IntegerInput), written for
' this program.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.Editors

    ''' <summary>Entry of a ComboBoxEx / ComboBoxItem: text with an optional image.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class ComboItem
        Inherits Component

        Public Property Text As String = ""
        Public Property Image As Image
        Public Property TextLineAlignment As StringAlignment = StringAlignment.Near

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>Settings of an input control's extra button.</summary>
    Public Class InputButtonSettings
        ''' <summary>
        ''' Only the shortcut is kept here, while the DotNetBar class also holds settings such as
        ''' Visible and Text for the button.
        ''' </summary>
        Public Property Shortcut As DevComponents.DotNetBar.eShortcut = DevComponents.DotNetBar.eShortcut.None
    End Class

    ''' <summary>Whole-number input with up/down buttons; values outside MinValue..MaxValue are brought inside.</summary>
    Public Class IntegerInput
        Inherits NumericUpDown

        Public Sub New()
            Minimum = Integer.MinValue
            Maximum = Integer.MaxValue
            DecimalPlaces = 0
        End Sub

        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle()
        Public ReadOnly Property ButtonFreeText As New InputButtonSettings()
        Public Property ShowUpDown As Boolean = True

        Public Shadows Property Value As Integer
            Get
                Return CInt(MyBase.Value)
            End Get
            Set(ByVal value As Integer)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, CDec(value)))
            End Set
        End Property

        Public Property MinValue As Integer
            Get
                Return CInt(Minimum)
            End Get
            Set(ByVal value As Integer)
                Minimum = value
            End Set
        End Property

        Public Property MaxValue As Integer
            Get
                Return CInt(Maximum)
            End Get
            Set(ByVal value As Integer)
                Maximum = value
            End Set
        End Property
    End Class

End Namespace
