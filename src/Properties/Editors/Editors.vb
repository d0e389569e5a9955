Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Namespace Properties.Editors

    ''' <summary>
    ''' Color rows: a swatch of the color beside its name, and a color dialog from the row's
    ''' button.
    ''' </summary>
    Public Class EditorColor
        Inherits UITypeEditor

        ''' <summary>
        ''' Modal makes the grid show a button on the row; the button calls EditValue.
        ''' </summary>
        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        ''' <summary>
        ''' Cancelling or closing the dialog falls through to return the incoming value, so the row
        ''' keeps its color. The Return inside Using still disposes the dialog.
        ''' </summary>
        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Using dialog As New ColorDialog
                dialog.FullOpen = True
                dialog.AnyColor = True
                ' A value that is not a Color leaves the dialog on its own default color.
                If TypeOf value Is Color Then dialog.Color = CType(value, Color)
                Dim result As DialogResult = dialog.ShowDialog()
                If result = DialogResult.OK Then Return dialog.Color
            End Using
            Return value
        End Function

        ''' <summary>
        ''' True makes the grid reserve a small box at the row's left and call PaintValue to fill
        ''' it.
        ''' </summary>
        Public Overrides Function GetPaintValueSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        Public Overrides Sub PaintValue(ByVal e As PaintValueEventArgs)
            ' A value that is not a Color, Nothing included, leaves the box unpainted instead of
            ' failing at the cast below.
            If e Is Nothing OrElse Not TypeOf e.Value Is Color Then Return
            Using brush As New SolidBrush(CType(e.Value, Color))
                ' e.Bounds is the swatch box the grid hands over, not the whole row.
                e.Graphics.FillRectangle(brush, e.Bounds)
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' A drop-down list of fixed choices under a grid row. Derived editors give the choices (as
    ''' the texts shown) and how a value and a choice match.
    ''' </summary>
    Public MustInherit Class EditorListBase
        Inherits UITypeEditor

        ''' <summary>The values offered, in list order.</summary>
        Protected MustOverride Function GetValues(ByVal context As ITypeDescriptorContext) As Object()

        ''' <summary>The text shown for a value.</summary>
        Protected Overridable Function GetText(ByVal value As Object) As String
            ' GetText(Nothing) gives an empty string, so a Nothing value is matched only by a
            ' choice whose text is empty.
            If value Is Nothing Then Return String.Empty
            Return value.ToString()
        End Function

        ''' <summary>
        ''' DropDown makes the grid show an arrow button and host the control that EditValue passes
        ''' to DropDownControl.
        ''' </summary>
        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.DropDown
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            ' Without a provider or editor service there is nowhere to show the list, so the value
            ' comes back unchanged.
            If provider Is Nothing Then Return value
            Dim service As IWindowsFormsEditorService = TryCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If service Is Nothing Then Return value

            ' GetValues is called once, and its order is the list order; the selected list index
            ' is used to index this same array when the result is returned.
            Dim values() As Object = GetValues(context)
            Using list As New ListBox
                Dim defaultFont As Font = SystemFonts.MessageBoxFont
                ' The system message-box font family is kept, but at a fixed 9.75 point size.
                list.Font = New Font(defaultFont.Name, 9.75!, defaultFont.Style)
                list.BorderStyle = BorderStyle.None
                list.IntegralHeight = False
                For Each choice As Object In values
                    list.Items.Add(GetText(choice))
                    ' A choice is preselected when it equals the value, or when the texts match
                    ' ignoring case: value "numeric" selects "Numeric". If several choices match,
                    ' the last one wins, because each match overwrites SelectedIndex.
                    If Object.Equals(choice, value) OrElse String.Equals(GetText(choice), GetText(value), StringComparison.OrdinalIgnoreCase) Then
                        list.SelectedIndex = list.Items.Count - 1
                    End If
                Next
                ' Sized to show every item without scrolling: 8 items of ItemHeight 17 give 17*8+2
                ' = 138 pixels. An empty list still gets one item's height.
                list.Height = list.ItemHeight * Math.Max(1, list.Items.Count) + 2
                Dim chosen As Boolean
                ' Both handlers share the captured chosen flag. Closing the drop-down lets the
                ' blocking DropDownControl call return.
                AddHandler list.MouseClick, Sub(sender As Object, e As MouseEventArgs)
                                                chosen = True
                                                service.CloseDropDown()
                                            End Sub
                AddHandler list.KeyUp, Sub(sender As Object, e As KeyEventArgs)
                                           If e.KeyCode = Keys.Enter Then
                                               chosen = True
                                               service.CloseDropDown()
                                           End If
                                       End Sub
                service.DropDownControl(list)
                ' Whatever index is selected when the drop-down closes is returned, whether or not
                ' chosen was set, as long as it lies inside values. Moving the selection with the
                ' arrow keys and then dismissing the drop-down therefore keeps the new choice.
                ' With nothing selected (-1), the incoming value is kept.
                If (chosen OrElse list.SelectedIndex >= 0) AndAlso list.SelectedIndex >= 0 AndAlso list.SelectedIndex < values.Length Then
                    ' The object from values is returned, not the shown text, so EditorHints gives
                    ' back an enumeration member.
                    Return values(list.SelectedIndex)
                End If
            End Using
            Return value
        End Function

    End Class

    ''' <summary>Decoder hints: how many decoder letters are given away.</summary>
    Public Class EditorHints
        Inherits EditorListBase

        ''' <summary>
        ''' Every member of DecoderHintsEnumeration, ordered by underlying value as Enum.GetValues
        ''' returns them.
        ''' </summary>
        Protected Overrides Function GetValues(ByVal context As ITypeDescriptorContext) As Object()
            Dim values As New List(Of Object)
            For Each value As Enumerations.DecoderHintsEnumeration In [Enum].GetValues(GetType(Enumerations.DecoderHintsEnumeration))
                values.Add(value)
            Next
            Return values.ToArray()
        End Function

        Protected Overrides Function GetText(ByVal value As Object) As String
            ' Members are shown through HintsText, while matching on equality still finds a stored
            ' enumeration value.
            If TypeOf value Is Enumerations.DecoderHintsEnumeration Then Return HintsText(CType(value, Enumerations.DecoderHintsEnumeration))
            Return MyBase.GetText(value)
        End Function

        ''' <summary>"None", "1 Hint", "2 Hints" ...</summary>
        Friend Shared Function HintsText(ByVal hints As Enumerations.DecoderHintsEnumeration) As String
            ' The text comes from the numeric value, not the member name: 0 gives "None", 1 "1
            ' Hint", 3 "3 Hints". ConverterGeneric uses the same texts to parse typed input back.
            Dim count As Integer = CInt(hints)
            If count = 0 Then Return "None"
            If count = 1 Then Return "1 Hint"
            Return count.ToString(Globalization.CultureInfo.CurrentCulture) & " Hints"
        End Function

    End Class

    ''' <summary>Crossword hints, as CrosswordTable.ProcessHints knows them.</summary>
    Public Class EditorCrosswordHints
        Inherits EditorListBase

        Protected Overrides Function GetValues(ByVal context As ITypeDescriptorContext) As Object()
            ' The strings themselves are the values, so the row receives exactly one of these
            ' texts.
            Return New Object() {"None", "Across Words", "Down Words", "First Letter", "5%", "10%", "20%", "33%"}
        End Function

    End Class

    ''' <summary>The kinds of decoder Decoding knows.</summary>
    Public Class EditorDecoderType
        Inherits EditorListBase

        Protected Overrides Function GetValues(ByVal context As ITypeDescriptorContext) As Object()
            Return New Object() {"Alphabetic", "Numeric", "Numeric Ordered", "Numeric Random", "Letter Before", "Letter After"}
        End Function

    End Class

    ''' <summary>Missing letters: the list of EditorMissingLettersControl under the row.</summary>
    Public Class EditorMissingLetters
        Inherits UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.DropDown
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            If provider Is Nothing Then Return value
            Dim service As IWindowsFormsEditorService = TryCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If service Is Nothing Then Return value
            ' There is no cancel path: whatever Letters holds when the drop-down closes is
            ' returned. A value that is not a MissingLettersEnumeration leaves Letters at the
            ' control's own initial value.
            Using control As New EditorMissingLettersControl
                control.EditorService = service
                If TypeOf value Is Enumerations.MissingLettersEnumeration Then
                    control.Letters = CType(value, Enumerations.MissingLettersEnumeration)
                End If
                ' Setup runs only after EditorService and Letters are assigned and before the
                ' control is shown.
                control.Setup()
                service.DropDownControl(control)
                Return control.Letters
            End Using
        End Function

    End Class

    ''' <summary>Text of several lines: EditorTextControl under the row, kept unless Cancel is pressed.</summary>
    Public Class EditorMultiLineText
        Inherits UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.DropDown
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            If provider Is Nothing Then Return value
            Dim service As IWindowsFormsEditorService = TryCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If service Is Nothing Then Return value
            Using control As New EditorTextControl
                control.EditorService = service
                ' Nothing is shown as an empty box. The result is always a String, even when the
                ' incoming value had another type.
                control.TextBox1.Text = If(value Is Nothing, String.Empty, value.ToString())
                service.DropDownControl(control)
                ' Cancelled is read after the drop-down closes; closing it any other way keeps the
                ' edited text.
                If control.Cancelled Then Return value
                Return control.TextBox1.Text
            End Using
        End Function

    End Class

End Namespace
