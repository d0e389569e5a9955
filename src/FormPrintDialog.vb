' Runs a print dialog against a private copy of a document's printer settings, which callers read
' back after the dialog closes. PrepareDialog must run before the dialog is shown. It clones the
' document's PrinterSettings into MyPrinterSettings, restores the saved copy counts and collation
' from FormWorkspace.AppSettings, and fills the printer list. Picking a printer or editing its
' driver properties updates MyPrinterSettings and raises OnPrinterChanged. The Print button
' resolves the chosen page option into FromPage and ToPage and sets DialogResult to OK only for a
' valid range, and closing the form writes the copy counts and collation back to the shared
' settings.
Imports System.Drawing.Printing
Imports System.Globalization
Imports ZallaLor.VocabularyWF5.EventArgs
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class FormPrintDialog
    ''' <summary>
    ''' Raised after the chosen printer name or its driver properties change, with event args built
    ''' from MyPrinterSettings.
    ''' </summary>
    Public Event OnPrinterChanged As EventHandler(Of PrinterChangeEventArgs)
    Public Sub DoPrinterChanged(ByVal printerSettings As PrinterSettings)
        RaiseEvent OnPrinterChanged(Me, New PrinterChangeEventArgs(printerSettings))
    End Sub
    ''' <summary>
    ''' Starts as a default-printer instance and is replaced by a clone in PrepareDialog; if that
    ''' clone throws Win32Exception, this default instance stays in use.
    ''' </summary>
    Public Property MyPrinterSettings() As PrinterSettings = New PrinterSettings()
    ''' <summary>
    ''' This and AnswerKeyCopies are seeded from the saved settings, then kept in step with the two
    ''' integer inputs by their ValueChanged handlers.
    ''' </summary>
    Public Property DocumentCopies() As Integer
    Public Property AnswerKeyCopies() As Integer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim messageBoxFont As Font = SystemFonts.MessageBoxFont
        Me.Font = New Font(messageBoxFont.Name, messageBoxFont.Size, messageBoxFont.Style)
        ' Mono has no printer driver dialog (no DEVMODE), so the properties link is left out there.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then LabelItemPrinterProperties.Visible = False
    End Sub

#Region "Help"

    Private Sub FormPrintDialog_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling stops the form's built-in help handling, so the title-bar help button and F1
        ' both open only the same help topic.
        e.Cancel = True
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "PrintDocument.htm")
    End Sub

    Private Sub FormPrintDialog_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, Application.StartupPath & FormWorkspace.HelpFile, "PrintDocument.htm")
    End Sub
#End Region

    ''' <summary>
    ''' Call before showing the dialog, because MyPrinterSettings, the copy counts and the printer
    ''' list are all filled here.
    ''' </summary>
    Friend Sub PrepareDialog(ByVal printDocument As PrintDocument)
        Try
            MyPrinterSettings = CType(DeepClone(printDocument.PrinterSettings), PrinterSettings) 'clones the printer settings passed for reference
            ' Mono's copy starts the page limits afresh, so the range check below would pass anything.
            MyPrinterSettings.MinimumPage = printDocument.PrinterSettings.MinimumPage
            MyPrinterSettings.MaximumPage = printDocument.PrinterSettings.MaximumPage
            MyPrinterSettings.FromPage = printDocument.PrinterSettings.FromPage
            MyPrinterSettings.ToPage = printDocument.PrinterSettings.ToPage
        Catch ex As System.ComponentModel.Win32Exception
            'user does not have access to printers
        End Try
        Try
            ' This sits in its own Try, so an InvalidPrinterException skips only orientation,
            ' paper size and paper source and leaves the cloned settings in place.
            MyPrinterSettings.DefaultPageSettings.Landscape = printDocument.DefaultPageSettings.Landscape
            MyPrinterSettings.DefaultPageSettings.PaperSize = printDocument.DefaultPageSettings.PaperSize
            MyPrinterSettings.DefaultPageSettings.PaperSource = printDocument.DefaultPageSettings.PaperSource
        Catch ex As Printing.InvalidPrinterException
        End Try

        If FormWorkspace.AppSettings.MyPrintDialogSettings.Collate Then
            ComboBoxItemCollating.SelectedItem = ComboItemCollated
        Else
            ComboBoxItemCollating.SelectedItem = ComboItemUnCollated
        End If

        IntegerInputDocuments.Value = FormWorkspace.AppSettings.MyPrintDialogSettings.PrintDocuments 'must be set before DocumentCopies
        IntegerInputKeys.Value = FormWorkspace.AppSettings.MyPrintDialogSettings.PrintAnswerKeys
        ' Both properties are assigned directly as well, so they hold the saved counts even if
        ' setting Value above raised no ValueChanged.
        DocumentCopies = FormWorkspace.AppSettings.MyPrintDialogSettings.PrintDocuments
        AnswerKeyCopies = FormWorkspace.AppSettings.MyPrintDialogSettings.PrintAnswerKeys

        ' The page option always starts as all pages, while the boxes are prefilled with the
        ' document's current FromPage and ToPage as a starting point for a custom range.
        ComboBoxItemPages.SelectedItem = ComboItemAllPages
        Dim fromPage As Integer = printDocument.PrinterSettings.FromPage
        Dim toPage As Integer = printDocument.PrinterSettings.ToPage

        TextBoxItemPagesFrom.Text = CStr(fromPage)
        TextBoxItemPagesTo.Text = CStr(toPage)

        LoadPrinters()

        ComboBoxItemPrinters.ItemHeight = 36
        ComboBoxItemCollating.ItemHeight = 36
        ComboBoxItemPages.ItemHeight = 36
    End Sub

    ''' <summary>
    ''' Item text gets two leading spaces, which is why the other handlers Trim the combo text
    ''' before comparing it with printer names.
    ''' </summary>
    Private Sub LoadPrinters()
        Dim comboItemPrinter As DevComponents.Editors.ComboItem = Nothing
        Try
            For Each strPrinter As String In PrinterSettings.InstalledPrinters
                Dim ps As New PrinterSettings()
                ps.PrinterName = strPrinter
                comboItemPrinter = New DevComponents.Editors.ComboItem
                comboItemPrinter.Text = "  " & strPrinter
                If ps.IsDefaultPrinter Then
                    comboItemPrinter.Image = My.Resources.PrinterDefault
                Else
                    comboItemPrinter.Image = My.Resources.Printer2
                End If
                ' The check ignores case, so a printer named "Office Fax" gets the fax icon even
                ' when it is also the default printer.
                If ps.PrinterName.ToUpper(CultureInfo.InvariantCulture).Contains("FAX") Then comboItemPrinter.Image = My.Resources.Fax
                comboItemPrinter.TextLineAlignment = StringAlignment.Center
                ComboBoxItemPrinters.Items.Add(comboItemPrinter)

                ' Only the item whose name matches MyPrinterSettings.PrinterName is selected; if
                ' none matches, nothing is selected.
                If strPrinter = MyPrinterSettings.PrinterName Then ComboBoxItemPrinters.SelectedItem = comboItemPrinter
            Next
        Finally
            ' Disposes the last item only if it never reached Items.Add, which happens when an
            ' exception occurs between creating it and adding it.
            If comboItemPrinter IsNot Nothing AndAlso Not ComboBoxItemPrinters.Items.Contains(comboItemPrinter) Then comboItemPrinter.Dispose()
        End Try
    End Sub

    Private Sub ButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click
        Dim fromPage As Integer = MyPrinterSettings.FromPage
        Dim toPage As Integer = MyPrinterSettings.ToPage

        Dim minPage As Integer = MyPrinterSettings.MinimumPage
        Dim maxPage As Integer = MyPrinterSettings.MaximumPage

        ' Zero counts as unset and falls back to the limits, e.g. MinimumPage 1, MaximumPage 10,
        ' FromPage 0, ToPage 0 gives 1 to 10.
        If fromPage = 0 Then fromPage = minPage
        If toPage = 0 Then toPage = maxPage

        Select Case ComboBoxItemPages.SelectedIndex
            Case 0
                'All pages
                fromPage = minPage
                toPage = maxPage
            Case 1
                'Custom pages
                If TextBoxItemPagesFrom.Text.Trim <> String.Empty AndAlso Not Integer.TryParse(TextBoxItemPagesFrom.Text, fromPage) Then fromPage = -1
                If TextBoxItemPagesTo.Text.Trim <> String.Empty AndAlso Not Integer.TryParse(TextBoxItemPagesTo.Text, toPage) Then toPage = -1
                If fromPage < minPage Or fromPage > maxPage Or toPage < minPage Or toPage > maxPage Then
                    ShowWarningMessage("Custom page range is not within the existing page range. Please enter a value between " & CStr(minPage) & " and " & CStr(maxPage) & ".")
                    ' Returning here keeps the dialog open and leaves FromPage and ToPage unchanged.
                    Me.DialogResult = System.Windows.Forms.DialogResult.None
                    Return
                End If
            Case 2
                'Odd pages
                fromPage = 1
                toPage = maxPage
            Case 3
                'Even pages
                fromPage = 2
                toPage = maxPage
        End Select
        ' Reached only when no custom-range check failed.
        MyPrinterSettings.FromPage = fromPage
        MyPrinterSettings.ToPage = toPage
        ' Set only here: under Mono a DialogResult set before the check closes the dialog at once.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub LabelItemPrinterProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelItemPrinterProperties.Click
        If ComboBoxItemPrinters.SelectedIndex <> -1 Then

            ' Syncs the name from the combo first, because the properties dialog works on whatever
            ' printer MyPrinterSettings names.
            If MyPrinterSettings.PrinterName <> ComboBoxItemPrinters.Text.Trim Then
                MyPrinterSettings.PrinterName = ComboBoxItemPrinters.Text.Trim
            End If

            If MyPrinterSettings.IsValid Then
                Me.OpenPrinterPropertiesDialog(MyPrinterSettings)
                DoPrinterChanged(MyPrinterSettings)

                ButtonCancel.Text = "Close"

            Else
                MsgBox("Invalid printer settings.", MsgBoxStyle.Information)
            End If
        Else
            MsgBox("Choose a printer.", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Takes a DEVMODE handle from the settings and locks it. The same pointer is passed to
    ''' DocumentProperties as both input and output, so the driver dialog edits it in place, and
    ''' after unlocking the result is written into the settings and their default page settings. The
    ''' caller owns the handle from GetHdevmode, so it is freed on every exit path.
    ''' </summary>
    Private Sub OpenPrinterPropertiesDialog(ByVal settings As PrinterSettings)

        Dim hDevMode As IntPtr = settings.GetHdevmode(settings.DefaultPageSettings)
        Dim pDevMode As IntPtr = NativeMethods.GlobalLock(hDevMode)

        Dim num As Integer = NativeMethods.DocumentProperties(Me.Handle, IntPtr.Zero, settings.PrinterName, pDevMode, pDevMode, 14)
        ' A negative result leaves the settings untouched; the handle is still freed before
        ' returning.
        If num < 0 Then NativeMethods.GlobalFree(hDevMode) : Exit Sub

        num = NativeMethods.GlobalUnlock(hDevMode)
        If num < 0 Then NativeMethods.GlobalFree(hDevMode) : Exit Sub

        settings.SetHdevmode(hDevMode)
        settings.DefaultPageSettings.SetHdevmode(hDevMode)

        NativeMethods.GlobalFree(hDevMode)
    End Sub

    Private Sub ComboBoxItemPrinters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxItemPrinters.Click
        ' Compares trimmed text so the padded item text matches the real printer name, and the
        ' event is raised only on an actual change.
        If ComboBoxItemPrinters.Text.Trim <> MyPrinterSettings.PrinterName Then
            MyPrinterSettings.PrinterName = ComboBoxItemPrinters.Text.Trim
            DoPrinterChanged(MyPrinterSettings)
        End If
    End Sub

    ''' <summary>
    ''' Runs on every close, including Cancel, so copy counts and collation are saved whether or not
    ''' printing went ahead.
    ''' </summary>
    Private Sub FormPrintDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormWorkspace.AppSettings.MyPrintDialogSettings.PrintDocuments = IntegerInputDocuments.Value
        FormWorkspace.AppSettings.MyPrintDialogSettings.PrintAnswerKeys = IntegerInputKeys.Value

        If ComboBoxItemCollating.SelectedItem Is ComboItemCollated Then
            FormWorkspace.AppSettings.MyPrintDialogSettings.Collate = True
        Else
            FormWorkspace.AppSettings.MyPrintDialogSettings.Collate = False
        End If
    End Sub

    Private Sub IntegerInputDocuments_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntegerInputDocuments.ValueChanged
        DocumentCopies = IntegerInputDocuments.Value
    End Sub

    Private Sub IntegerInputKeys_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntegerInputKeys.ValueChanged
        AnswerKeyCopies = IntegerInputKeys.Value
    End Sub

    Private Sub ComboBoxItemPages_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemPages.SelectedIndexChanged
        ' Index 1 is the custom-range option, the same index ButtonPrint_Click validates, so only
        ' that option enables the from and to inputs.
        If ComboBoxItemPages.SelectedIndex = 1 Then
            LabelItemSelectPages.Enabled = True
            LabelItemPagesFrom.Enabled = True
            LabelItemPagesTo.Enabled = True
            TextBoxItemPagesFrom.Enabled = True
            TextBoxItemPagesTo.Enabled = True
        Else
            LabelItemSelectPages.Enabled = False
            LabelItemPagesFrom.Enabled = False
            LabelItemPagesTo.Enabled = False
            TextBoxItemPagesFrom.Enabled = False
            TextBoxItemPagesTo.Enabled = False
        End If
    End Sub
End Class
