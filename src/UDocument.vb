' Declares the designer-managed part of a Windows Forms user control: the docking bars, panels,
' context-menu items, navigation buttons and option items it hosts, plus private state fields.
' Dispose is the only method here. When disposing, it releases the designer component container,
' the print document and the element property grid. It then always hands off to the base
' UserControl dispose.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports Keyoti.RapidSpell
Imports Keyoti.Thesaurus
Imports ZallaLor.VocabularyWF5.DocData
Imports ZallaLor.VocabularyWF5.Documents.DocValidation
Imports ZallaLor.VocabularyWF5.Documents.UnusedResources
Imports ZallaLor.VocabularyWF5.Documents.DocumentElements

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UDocument
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class is disposed even when one of the releases below
        ' throws.
        Try
            ' Managed objects are released only when disposing is True, that is, on an explicit
            ' Dispose call. A False value leaves them alone.
            If disposing Then
                ' The container is Nothing when the designer added no components to it, so it is
                ' checked before use.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
                ' The print document is released only if it has been assigned. This lets Dispose
                ' run on a control that never printed.
                If MyPrintDocument IsNot Nothing Then
                    MyPrintDocument.Dispose()
                End If
                ' The property grid is cast to Component so that its Dispose is reached through
                ' that type. The null check skips the step when no grid was assigned.
                If Not (ElementPropertyGrid Is Nothing) Then DirectCast(ElementPropertyGrid, Component).Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets event handlers elsewhere in the class bind to these controls with
    ''' Handles clauses. When a field is reassigned, the handlers follow the new instance.
    ''' </summary>
    Friend WithEvents PictureBoxDocument As System.Windows.Forms.PictureBox
    Friend WithEvents DotNetBarManager1 As DevComponents.DotNetBar.DotNetBarManager
    ''' <summary>
    ''' The eight DockSite fields are the docking areas used by the DotNetBarManager declared above.
    ''' </summary>
    Friend WithEvents DockSite4 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite1 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite2 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite3 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite5 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite6 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite
    Friend WithEvents BarOptions As DevComponents.DotNetBar.Bar
    Friend WithEvents PanelDockContainer1 As DevComponents.DotNetBar.PanelDockContainer
    Friend WithEvents DockContainerItem1 As DevComponents.DotNetBar.DockContainerItem
    Friend WithEvents PanelDocumentViewDocumentBase As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ContextMenuStripDisplay As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' The context-menu items cover set generation, answer key, cut, copy, paste, paste before and
    ''' after, delete, save, save as, save as template, print and close.
    ''' </summary>
    Friend WithEvents GenerateActiveSetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateAllSetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnswerKeyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteAfterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteBeforeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelPropertyGrid As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelDocument As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ItemPanelNavigation As DevComponents.DotNetBar.ItemPanel
    ''' <summary>
    ''' The first, previous, next and last buttons sit in the navigation item panel around the
    ''' position label.
    ''' </summary>
    Friend WithEvents ButtonItemNavigateFirst As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemNavigatePrevious As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItemNavigatePosition As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonItemNavigateNext As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemNavigateLast As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemPanelOptions As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemCollapseAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemExpandAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemSaveOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxItemSaveOptions As DevComponents.DotNetBar.CheckBoxItem

#Region "Fields"

    ''' <summary>
    ''' None of these fields has an initializer. m_setNumbering and m_myGraphics start as Nothing,
    ''' each Boolean flag starts False, and m_printPageCount starts at 0.
    ''' </summary>
    Private m_setNumbering() As String

    Private m_answerKey As Boolean

    Private m_myGraphics As Graphics

    Private m_isOpeningDocument As Boolean

    Private m_evenOrOddPages As Boolean

    Private m_printPageCount As Integer

    Private m_printKey As Boolean

#End Region

#Region " Properties "

    ''' <summary>
    ''' These private fields sit in the Properties region but are plain storage. _id and
    ''' _currentPageIndex start at 0, and the three flags start False until assigned.
    ''' </summary>
    Private _id As Long

    Private _openingSavedDocument As Boolean

    Private _currentPageIndex As Integer

    Private _blockUndoAdd As Boolean

    Private _isChanged As Boolean

#End Region

End Class
