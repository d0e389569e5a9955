' Designer-side half of the word-list editor form: it declares the ribbon buttons, tooltips,
' spell-checking components and grid columns as WithEvents fields, alongside the private state
' fields of the form. Dispose releases the designer's component container and then always calls
' the base form's Dispose.
Imports ZallaLor.VocabularyWF5.MyCollections
Imports DevComponents.DotNetBar.Controls.DataGridViewLabelXColumn

Namespace Wordlists
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WordlistEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose (disposing is True), not on
            ' the finalizer path, and it stays Nothing when no component was placed in it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ButtonItemDeactivateAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemFilter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemFillDown As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents RapidSpellDialog1 As Keyoti.RapidSpell.RapidSpellDialog
    Friend WithEvents RapidSpellDialogCoupler1 As Keyoti.RapidSpell.RapidSpellAYTDialogCoupler
    Friend WithEvents RibbonBarSymbols As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemSymbols As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCharacterMap As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer6 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents CheckBoxApplyToAllActivities As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonItemOpenAppend As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelRibbon As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CheckBoxApplyToAllDocuments As System.Windows.Forms.CheckBox
    Friend WithEvents GalleryContainerRecent As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ItemContainerRecent As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents GalleryContainerRecentAppend As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ItemContainerRecentAppend As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents SuperTooltipLocalHelp As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents RapidSpellAsYouType1 As Keyoti.RapidSpell.RapidSpellAsYouType
    ''' <summary>
    ''' Together with the fields below, these are the columns of the word grid: two check-box
    ''' columns, a label column for the index and text columns for the word, level, classification
    ''' and three clues.
    ''' </summary>
    Friend WithEvents IsFiltered As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnClue3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnClue2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnClue1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnClassification As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnLevel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnWord As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnActive As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnIndex As DevComponents.DotNetBar.Controls.DataGridViewLabelXColumn

    Private myRandom As Random
    ''' <summary>
    ''' Because it is declared WithEvents, any Handles clause on its events follows whatever Timer
    ''' is assigned here, and assigning a new instance detaches those handlers from the old one.
    ''' </summary>
    Friend WithEvents myTimer As Timer
    Private m_rowIsAdded As Boolean
    Private m_newRowIndex As Integer
    Private m_contextMenuStrip As ContextMenuStrip
    Private m_undoMenuItem As ToolStripMenuItem
    Private m_copyMenuItem As ToolStripMenuItem
    Private m_cutMenuItem As ToolStripMenuItem
    Private m_pasteMenuItem As ToolStripMenuItem
    Private m_synonyms As ToolStripMenuItem
    ''' <summary>
    ''' Arrays of menu items, so the number of spelling or synonym suggestions is not fixed and must
    ''' be read from the array length.
    ''' </summary>
    Private m_synonymSuggestions() As ToolStripItem
    Private m_thesaurus As ToolStripMenuItem
    Private m_noSuggs As ToolStripMenuItem
    Private m_autoCorrect As ToolStripMenuItem
    Private m_spellCheck As ToolStripMenuItem
    Private m_spellSuggestions() As ToolStripItem
    Private noSpellingSuggs As ToolStripMenuItem
    Private m_blockGridEvents As Boolean
    ''' <summary>
    ''' Two separate collections of the same WordItem type are kept, this one and _wordPool, so a
    ''' word can sit in one without the other.
    ''' </summary>
    Private m_words As TCollection(Of WordItem)
    ''' <summary>
    ''' A jagged array: each element is its own string array, so rows may differ in length and each
    ''' row can be Nothing until assigned.
    ''' </summary>
    Private m_MasterDictionary()() As String
    Private m_documentChanged As Boolean
    Private m_autoDictionary As Boolean
    ''' <summary>
    ''' WithEvents again, so reassigning this field moves its event handlers to the newly assigned
    ''' TextBox.
    ''' </summary>
    Friend WithEvents m_currentTextBox As TextBox
    ''' <summary>
    ''' Public, unlike the other state fields, so code outside the form can read or replace this
    ''' TextBox.
    ''' </summary>
    Public m_thesaurusTextBoxBase As TextBox
    Private m_dataGridViewSpellingManager As Keyoti.RapidSpell.Grid.DataGridView_AYT_Manager
    Private m_rapidSpellOn As Boolean
    ''' <summary>
    ''' A Point is a structure, so this field defaults to (0, 0) rather than Nothing until it is
    ''' set.
    ''' </summary>
    Private m_spellCheckLocation As Point
    Private m_cacheRowHeight As Integer
    Private _filePath As String
    Private _wordPool As TCollection(Of WordItem)
    Private _filterLevels As TCollection(Of FilterLevel)
    Private _filterClassifications As TCollection(Of FilterClassification)
    Private _undoRedo As WordlistUndoRedo

End Class
End Namespace
