' Declares the designer-managed half of a partial form class: ribbon, gallery, tooltip,
' picture-box and grid-column controls, plus private state for a context menu with edit, synonym
' and spelling entries, a spell-check grid manager, two sentence collections and an undo/redo
' helper. Its only executable code is Dispose, which releases the designer's component container
' before handing off to the base form.
Imports ZallaLor.VocabularyWF5.MyCollections
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports System.Windows.Forms.DataGridViewCellStyle
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Namespace Sentences
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormSentences
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, so assigning a new instance to one
    ''' of these fields moves its handlers to that instance.
    ''' </summary>
    Friend WithEvents ButtonItemPrintPreview As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarSymbols As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemSymbols As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCharacterMap As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CheckBoxApplyToAllActivities As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonItemOpenAppend As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelRibbon As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GalleryContainerRecent As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ItemContainerRecent As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents GalleryContainerRecentAppend As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ItemContainerRecentAppend As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents CheckBoxApplyToAllDocuments As System.Windows.Forms.CheckBox
    Friend WithEvents SuperTooltipLocalHelp As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn

    Private m_rowIsAdded As Boolean
    Private m_newRowIndex As Integer

    Private m_contextMenuStrip As ContextMenuStrip
    Private m_undoMenuItem As ToolStripMenuItem
    Private m_copyMenuItem As ToolStripMenuItem
    Private m_cutMenuItem As ToolStripMenuItem
    Private m_pasteMenuItem As ToolStripMenuItem

    Private m_synonyms As ToolStripMenuItem
    ''' <summary>
    ''' Declared without bounds, so this array stays Nothing until code assigns or ReDims it.
    ''' </summary>
    Private m_synonymSuggestions() As ToolStripItem
    Private m_thesaurus As ToolStripMenuItem
    Private m_noSuggs As ToolStripMenuItem
    Private m_autoCorrect As ToolStripMenuItem

    Private m_spellCheck As ToolStripMenuItem
    ''' <summary>
    ''' Like the synonym array, this stays Nothing until assigned.
    ''' </summary>
    Private m_spellSuggestions() As ToolStripItem
    Private m_noSpellingSuggs As ToolStripMenuItem

    ''' <summary>
    ''' Typed as Object, so readers must cast each element before use.
    ''' </summary>
    Private m_selectedWord() As Object
    Private m_blockGridEvents As Boolean
    Private m_documentChanged As Boolean

    ''' <summary>
    ''' Separate reference from the sentence pool below; the two are independent fields.
    ''' </summary>
    Private m_sentences As TCollection(Of Sentence)

    ''' <summary>
    ''' Used by Thesaurus.
    ''' </summary>
    Public m_thesaurusTextBoxBase As TextBox

    ''' <summary>
    ''' Keyoti RapidSpell manager for as-you-type checking on a DataGridView.
    ''' </summary>
    Private m_dataGridViewSpellingManager As Keyoti.RapidSpell.Grid.DataGridView_AYT_Manager
    Private m_rapidSpellOn As Boolean
    Private m_spellCheckLocation As Point

    Private m_cacheRowHeight As Integer

    Private _filePath As String
    Private _sentencePool As TCollection(Of Sentence)

    ''' <summary>
    ''' Handles undo/redo.
    ''' </summary>
    Private _undoRedo As SentencesUndoRedo

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' False means the call came from the finalizer, where other managed objects may already be
        ' gone, so the container is disposed only on an explicit Dispose.
        If disposing Then
            ' Stays Nothing when the designer created no non-control components.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
