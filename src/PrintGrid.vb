Imports System.Drawing.Printing
Imports System.IO

''' <summary>
''' Prints the rows of a DataGridView as a table over as many pages as needed. The file name
''' goes above each page's table and a footer below it. Owns PrintDocument1; the grid is not
''' owned.
''' </summary>
Public Class PrintGrid
    Implements IDisposable

#Region "Declarations"

    Public WithEvents PrintDocument1 As New PrintDocument

    Private m_dataGrid As DataGridView
    Private m_filePath As String = String.Empty
    Private m_StringFormat As StringFormat
    Private m_TotalWidth As Integer
    Private m_RowPosition As Integer
    Private m_IsNewPage As Boolean
    Private m_PageNumber As Integer

#End Region

#Region " Public Operations "

    Public Sub New(ByVal myGrid As DataGridView, ByVal filePath As String)
        m_dataGrid = myGrid
        m_filePath = filePath
    End Sub
    ''' <summary>
    ''' No grid is set here, so printing throws when BeginPrint reads the grid's columns.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Resets all paging state at the start of every print job, so the same instance can print
    ''' more than once.
    ''' </summary>
    Public Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        If m_StringFormat IsNot Nothing Then m_StringFormat.Dispose()
        m_StringFormat = New StringFormat
        m_StringFormat.Alignment = StringAlignment.Near
        m_StringFormat.LineAlignment = StringAlignment.Near
        m_StringFormat.Trimming = StringTrimming.EllipsisCharacter

        m_TotalWidth = 0
        ' Includes hidden columns, so the page width is shared out among all columns.
        For Each dgvColumn As DataGridViewColumn In Me.m_dataGrid.Columns
            m_TotalWidth += dgvColumn.Width
        Next

        m_PageNumber = 1
        m_IsNewPage = True
        m_RowPosition = 0
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, _
                                         ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                                         Handles PrintDocument1.PrintPage
        PrintUtilities.MatchTextToLines(sender, e)

        Dim myArray As New ArrayList()
        Dim myWidthArray As New ArrayList()
        Dim myTypeArray As New ArrayList()
        Dim i As Integer = 0
        Dim count As Integer


        Dim CellTop As Integer = e.MarginBounds.Top
        ' Starts 10 units left of the margin. Header and footer use the same offset so their
        ' edges line up.
        Dim LeftMargin As Integer = e.MarginBounds.Left - 10
        Dim CellWidth As Integer


        ' Declarations
        Dim temp As Integer
        Dim strValue As String = String.Empty
        Dim oType As Type
        Dim CellHeight As Integer
        Dim index As Integer
        Dim cell As DataGridViewCell


        For index = 0 To m_dataGrid.Columns.Count - 1
            Try
                ' Reduces to column width times margin width divided by total width. Example:
                ' a column 100 wide out of 400 total, on a margin area 600 wide, gets 150. The
                ' result must fit in Int16.
                CellWidth = CType(Math.Floor(m_dataGrid.Columns(index).Width / m_TotalWidth * m_TotalWidth * (e.MarginBounds.Width / m_TotalWidth)), Int16)
                myArray.Add(LeftMargin)
                myWidthArray.Add(CellWidth)
                myTypeArray.Add(m_dataGrid.Columns(index).GetType())
                LeftMargin += CellWidth
            Catch ex As NullReferenceException
            End Try

        Next

        strValue = String.Empty

        ' The row position persists across PrintPage calls, so each page resumes where the
        ' last one stopped. The loop stops before the grid's last row.
        Do While m_RowPosition < (m_dataGrid.Rows.Count - 1)
            Try
                Dim myRow As DataGridViewRow = m_dataGrid.Rows(m_RowPosition)

                If myRow Is Nothing Then Continue Do


                ' Set default cellHeight methodic method. 

                CellHeight = 0
                ' The height of one line is added as padding to every row and is also the
                ' minimum row height.
                Dim singleLineHeight As Integer = StringUtilities.GetSingleLineStringHeight("M", m_dataGrid.Font)

                For index = 0 To myRow.Cells.Count - 1
                    oType = myRow.Cells(index).GetType()
                    ' Check box cells do not add to the row height.
                    If oType.Name = "DataGridViewCheckBoxCell" Then Continue For

                    If TypeOf myRow.Cells(index).Value Is DBNull Then
                        strValue = Nothing
                    Else
                        strValue = CType(myRow.Cells(index).Value, String)
                    End If
                    ' Example: text that wraps to 3 lines of 15 in its column gives 45 plus
                    ' 15, a row height of 60. Widths are looked up by cell index, which
                    ' follows column order.
                    temp = StringUtilities.GetStringHeight(strValue, m_dataGrid.Font, CType(myWidthArray(index), Integer)) + singleLineHeight
                    If temp > CellHeight Then
                        CellHeight = temp
                    End If
                Next

                If CellHeight < singleLineHeight Then
                    CellHeight = singleLineHeight
                End If

                Dim NewFont As Font = Nothing
                Dim HeaderBackColorBrush As SolidBrush = Nothing
                Dim ForeColorBrush As SolidBrush = Nothing


                Try

                    ' Created for each row and disposed in the Finally, which also runs when
                    ' the page-break branch exits early.
                    NewFont = New Font(m_dataGrid.Font, FontStyle.Bold)
                    HeaderBackColorBrush = New SolidBrush(Color.LightGray)
                    ForeColorBrush = New SolidBrush(Color.Black)


                    'Read the File data while there is data and while 
                    'the next row would fit before the bottom margin 

                    If Not m_IsNewPage AndAlso CellTop + CellHeight >= e.MarginBounds.Height + e.MarginBounds.Top Then
                        ' Print Footer
                        DrawFooter(e)
                        ' The row that did not fit is not counted, so it opens the next page.
                        ' The page number is raised only after the footer has drawn the
                        ' current one.
                        m_IsNewPage = True
                        m_PageNumber += 1
                        e.HasMorePages = True
                        Exit Sub
                    End If

                    'Header code is a new page header 

                    If m_IsNewPage Then
                        Dim HeaderTitle As String = String.Empty

                        'Draw Header and file path on the page
                        If m_filePath <> String.Empty Then
                            HeaderTitle = Path.GetFileName(m_filePath)
                        End If

                        ' Only the file name, not its folder, is printed above the top margin.
                        ' It is empty when no path was given.
                        e.Graphics.DrawString(HeaderTitle, NewFont, System.Drawing.Brushes.Black, e.MarginBounds.Left - 10, e.MarginBounds.Top - e.Graphics.MeasureString(HeaderTitle, NewFont, e.MarginBounds.Width).Height - 13)

                        ' Set CellTop to the top margin of the page. 

                        CellTop = e.MarginBounds.Top
                        count = 0

                        ' Draw Columns                  

                        For Each myColumn As DataGridViewColumn In Me.m_dataGrid.Columns
                            If myColumn.Visible Then
                                count = myColumn.Index
                                Try
                                    'fill rectangles behind column  
                                    e.Graphics.FillRectangle(HeaderBackColorBrush, New Rectangle(myArray(count), CellTop, myWidthArray(count), CellHeight))
                                    e.Graphics.DrawRectangle(System.Drawing.Pens.Black, New Rectangle(myArray(count), CellTop, myWidthArray(count), CellHeight))
                                    ' Header cells take the height of the first row on the
                                    ' page, not a height of their own.
                                    e.Graphics.DrawString(myColumn.HeaderText, myColumn.InheritedStyle.Font, ForeColorBrush, New RectangleF(CType(myArray(count), Integer), CellTop, CType(myWidthArray(count), Integer), CellHeight), m_StringFormat)
                                    count += 1
                                Catch ex As NullReferenceException
                                End Try
                            End If
                        Next

                        'Reset header of the new page 
                        m_IsNewPage = False
                        'increment the current top by the celllheight. 

                        CellTop += CellHeight

                    End If

                    ' Draw Columns Contents                

                    count = 0
                    For Each cell In myRow.Cells
                        'many DataGridViewCell Types exist. The Value.ToString 
                        'does not covert each properly at times. 
                        'Therefore, this fixes the Boolean value issue, and since 
                        'this appears to have a checkbox, it attempts to print "True/False"  
                        'which do not show on the datagrid. If true it reports "yes" 
                        'if no, it reports "no" 
                        If cell.Visible Then
                            count = cell.ColumnIndex
                            If cell.Value IsNot Nothing Then
                                Try
                                    Dim strVal As String = cell.Value.ToString
                                    Select Case strVal
                                        Case "True"
                                            ' Any value whose text is "True" or "False" prints
                                            ' as Yes or No, not only check box values.
                                            strValue = "Yes"

                                        Case "False"
                                            strValue = "No"

                                        Case Else
                                            strValue = cell.Value.ToString()
                                    End Select

                                    'This method prints the datagrid by using a 
                                    'Rectangle drawStringFormat with max widths. 
                                    e.Graphics.DrawString(strValue, cell.InheritedStyle.Font, ForeColorBrush, New RectangleF(CType(myArray(count), Integer), CellTop, CType(myWidthArray(count), Integer), CellHeight), m_StringFormat)
                                    'Draw Cell rectangles
                                    e.Graphics.DrawRectangle(System.Drawing.Pens.Black, New Rectangle(CType(myArray(count), Integer), CellTop, CType(myWidthArray(count), Integer), CellHeight))
                                    count += 1
                                Catch ex As NullReferenceException
                                End Try
                            End If
                        End If

                    Next

                Finally
                    If NewFont IsNot Nothing Then NewFont.Dispose()
                    If ForeColorBrush IsNot Nothing Then ForeColorBrush.Dispose()
                    If HeaderBackColorBrush IsNot Nothing Then HeaderBackColorBrush.Dispose()
                End Try

                ' The next row starts directly below this one.
                CellTop += CellHeight

                m_RowPosition += 1

                i += 1

            Catch ex As NullReferenceException
            End Try

        Loop

        'keeps the printer from drawing a blank page at the end of document 
        DrawFooter(e)
        ' Ending the job here gives the last page its footer and stops a blank page from
        ' following.
        e.HasMorePages = False
    End Sub

    Private Sub DrawFooter(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim PageString As String = "Page " & m_PageNumber
        ' The product name is right-aligned, date and time are on the left, and the page
        ' number is centred. All three sit 7 units below the bottom margin.
        e.Graphics.DrawString(My.Application.Info.ProductName, m_dataGrid.Font, Brushes.Black, e.MarginBounds.Left - 10 + (e.MarginBounds.Width - e.Graphics.MeasureString(My.Application.Info.ProductName, m_dataGrid.Font, e.MarginBounds.Width).Width), e.MarginBounds.Top + e.MarginBounds.Height + 7)
        e.Graphics.DrawString(Now.ToLongDateString & " " & Now.ToShortTimeString, m_dataGrid.Font, Brushes.Black, e.MarginBounds.Left - 10, e.MarginBounds.Top + e.MarginBounds.Height + 7)
        e.Graphics.DrawString(PageString, m_dataGrid.Font, Brushes.Black, e.MarginBounds.Left - 10 + (e.MarginBounds.Width - e.Graphics.MeasureString(PageString, m_dataGrid.Font, e.MarginBounds.Width).Width) / 2, e.MarginBounds.Top + e.MarginBounds.Height + 7)
    End Sub

#End Region

#Region " IDisposable Members "

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' The grid belongs to the caller and is not disposed.
                If PrintDocument1 IsNot Nothing Then PrintDocument1.Dispose()
                If m_StringFormat IsNot Nothing Then m_StringFormat.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class

Friend Module PrintUtilities

    ''' <summary> 
    ''' Checks whether a printing device has been installed. 
    ''' </summary> 
    ''' <returns></returns> 
    ''' <remarks></remarks> 
    Public Function PrinterInstalled() As Boolean
        ' A Win32Exception while listing printers counts as no printer installed.
        Try
            'if a printer is installed, return true, else false  
            If Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
                Return True
            Else
                Return False

            End If

        Catch x As System.ComponentModel.Win32Exception
            Return False
        End Try
    End Function

    ''' <summary> 
    ''' Checks to determine if the printer name entered is a valid printer. 
    ''' this determines if the printer name exists under installed printers 
    ''' </summary> 
    ''' <param name="printerName"></param> 
    ''' <returns></returns> 
    ''' <remarks></remarks> 
    Public Function IsValidPrinter(ByVal printerName As String) As Boolean
        If PrinterInstalled() = False Then
            Return False
        End If
        ' Disposed in the Finally, which also runs after each Return.
        Dim printDoc As New Printing.PrintDocument()
        Try
            ' printerName must not be Nothing. An unknown name shows up either as IsValid
            ' False or as InvalidPrinterException, and both give False.
            printDoc.PrinterSettings.PrinterName = printerName.Trim()
            Return printDoc.PrinterSettings.IsValid
        Catch x As Drawing.Printing.InvalidPrinterException
            Return False
        Finally
            printDoc.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Mono's printer Graphics places and sizes text in points but lines in hundredths of an
    ''' inch. Counted in points scaled to hundredths, both come out in hundredths. A preview
    ''' draws on a bitmap, where they agree already.
    ''' </summary>
    Public Sub MatchTextToLines(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        If CType(sender, PrintDocument).PrintController.IsPreview Then Return
        e.Graphics.PageUnit = GraphicsUnit.Point
        ' Mono hands every page the same Graphics, so the scale is set, not added to.
        e.Graphics.ResetTransform()
        e.Graphics.ScaleTransform(0.72F, 0.72F)
    End Sub

End Module
