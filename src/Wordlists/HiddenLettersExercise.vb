' Provides one Hidden Letters exercise for a single word, plus the value set type that stores that
' word, its clue and its text case. The exercise owns a HiddenLettersTable. It builds the table
' from the value set's word and forwards formatting, color, position and drawing calls to it,
' while the base item handles the exercise number. The exercise's reported size is the table's
' size, with the numbering area added to the outer width.
Imports ZallaLor.VocabularyWF5.Items
Imports System.ComponentModel

Namespace Wordlists
    Public Class HiddenLettersExercise
        Inherits ActivityItem

#Region "Properties"

        ''' <summary>
        ''' The grid for this word; every layout and drawing call is forwarded to it.
        ''' </summary>
        Private m_table As New HiddenLettersTable
        Private m_ValueSet As New HiddenLettersValueSet

#End Region

#Region "Methods"
        ''' <summary>
        ''' Keeps the value set object that was passed in and discards the field's default instance.
        ''' </summary>
        Public Sub New(ByVal valueSet As HiddenLettersValueSet)
            Me.m_ValueSet = valueSet
        End Sub

        Public Overrides Sub CreateStructure()
            Me.m_table.Build(Me.m_ValueSet.Word)
        End Sub

        Public Sub RefreshStructureFormat(ByVal font As Font, ByVal color As Color, ByVal keyColor As Color, ByVal squareSize As Int32, ByVal textCase As Int32, ByVal hiddenLetters As Int32, ByVal gridLineColor As Color, ByVal gridLineWidth As Int32)
            Me.m_table.Refresh(font, color, keyColor, squareSize, textCase, hiddenLetters, gridLineColor, gridLineWidth)
        End Sub

        ''' <summary>
        ''' The outer width adds the numbering column to the table width. For example, a 120-wide
        ''' table with a 30-wide numbering area gives an OuterWidth of 150.
        ''' </summary>
        Public Overrides Sub CalculateDimensions()
            Me.InnerHeight = Me.m_table.Height
            Me.InnerWidth = Me.m_table.Width
            Me.OuterWidth = Me.m_table.Width + Me.ExerciseNumberingAreaWidth
        End Sub

        Public Overrides Sub SetLocationLeft(ByVal left As Int32, ByVal columnWidth As Int32)
            MyBase.SetLocationLeft(left, columnWidth)
            ' The table starts to the right of the numbering area.
            Me.m_table.SetLocationLeft(left + Me.ExerciseNumberingAreaWidth)
        End Sub
        Public Overrides Sub SetLocationTop(ByVal top As Int32)
            MyBase.SetLocationTop(top)
            ' This uses Top as it stands after the base class has set it.
            Me.m_table.SetLocationTop(Me.Top)
        End Sub

        Public Overrides Sub ApplyKeyColorChange(ByVal keyColor As Drawing.Color)
            Me.m_table.RefreshKeyColor(keyColor)
        End Sub

        Public Overrides Sub ApplyFontColorChange(ByVal newColor As Drawing.Color)
            Me.m_table.ApplyFontColorChange(newColor)
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Int32)
            MyBase.AdjustLocationLeft(leftAdjustment)
            Me.m_table.AdjustLocationLeft(leftAdjustment)
        End Sub


        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Int32)
            MyBase.AdjustLocationTop(topAdjustment)
            Me.m_table.AdjustLocationTop(topAdjustment)
        End Sub

        ''' <summary>
        ''' The value set, table and exercise number are each cloned so the copy shares none of them
        ''' with the original. The copy's value set is therefore no longer the activity's object.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim clonedExercise As HiddenLettersExercise = Me.MemberwiseClone
            clonedExercise.m_ValueSet = Me.m_ValueSet.Clone
            clonedExercise.m_table = Me.m_table.Clone
            clonedExercise.ExerciseNumber = Me.ExerciseNumber.Clone
            Return clonedExercise
        End Function

        Friend Overrides Sub Draw(ByVal graphics As System.Drawing.Graphics, ByVal offsetLeft As Integer, ByVal offsetTop As Integer, ByVal zoom As Single, ByVal myStringFormat As System.Drawing.StringFormat, ByVal drawKey As Boolean)
            ' The number and the table receive the same offsets and zoom.
            Me.ExerciseNumber.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
            Me.m_table.Draw(graphics, offsetLeft, offsetTop, zoom, myStringFormat, drawKey)
        End Sub

#End Region

    End Class

    Public Class HiddenLettersValueSet
        Implements ICloneable, IWriteRead

        Public Sub New()
            Me.Word = String.Empty
            Me.Clue = String.Empty
        End Sub

#Region "IWriteRead implementation"
        <Browsable(True)> _
        Public Property Word() As String

        <Browsable(True)> _
        Public Property TextCase() As Int32

        <Browsable(True)> _
        Public Property Clue() As String

        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
            If myWriter Is Nothing = False Then
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "ValueSet")
            End If
            Return myWriter
        End Function

        Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
            If myIterator Is Nothing = False Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If
        End Sub
#End Region


        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' Every member is a String or Int32, so MemberwiseClone leaves the copy independent of
            ' the original.
            Dim clonedValueSet As HiddenLettersValueSet = Me.MemberwiseClone
            Return clonedValueSet
        End Function

    End Class

End Namespace
