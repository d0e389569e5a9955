''' <summary>
''' Quick symbols for the editors: a click on a symbol adds it to the selection box; OK hands the
''' selection back in Symbols (empty when the dialog is cancelled).
''' </summary>
Public Class FormSymbols

    Private Const SYMBOLS_LIST As String = "áéíóúàèìòùâêîôûäëïöüçñÁÉÍÓÚÀÈÌÒÙÂÊÎÔÛÄËÏÖÜÇÑ¿¡«»“”‘’–—…•·°±×÷½¼¾²³€£¥¢©®™§¶†"

    Public ReadOnly Property Symbols As String
        Get
            If DialogResult = DialogResult.OK Then Return TextBoxSelection.Text
            Return String.Empty
        End Get
    End Property

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        For Each symbol As Char In SYMBOLS_LIST
            Dim symbolButton As New Button With {.Text = symbol, .Size = New Size(28, 28), .Margin = New Padding(1)}
            AddHandler symbolButton.Click, Sub(s, a) TextBoxSelection.AppendText(CType(s, Button).Text)
            FlowLayoutPanelSymbols.Controls.Add(symbolButton)
        Next
    End Sub

End Class
