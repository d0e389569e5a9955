' Declares the controls and state fields of a rich text editor form: DotNetBar ribbon items for
' saving, page setup, pasting, zoom, fonts and symbols; a bottom panel with OK and Cancel buttons
' and two apply-to-all check boxes; menu items for formatting, undo and redo; and RapidSpell
' components for spelling as the user types. Every control field is Friend WithEvents, so methods
' of the class can bind handlers to it with Handles clauses. The private fields hold suggestion
' menu entries, flags and a starting RTF string, and none is initialized here, so each begins at
' its type's default.
Option Strict On
Imports DevComponents.DotNetBar

Namespace TextActivities
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormRichTextEditor
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new object to a WithEvents field detaches its Handles-bound handlers from the
    ''' old object and attaches them to the new one, so the events follow the field rather than the
    ''' object.
    ''' </summary>
    Friend WithEvents ButtonItemSave As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSaveAs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPageSetup As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelBottom As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents ButtonItemPasteFormatted As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPasteUnformatted As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemSelectAll As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItalicsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnderlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuperscriptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearFormattingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RibbonBarZoom As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemZoomIn As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemZoomOut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ComboBoxItemFonts As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ComboBoxItemFontSize As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents RibbonBarSymbols As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemSymbols As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCharacterMap As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents PanelRibbon As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GalleryContainerRecent As DevComponents.DotNetBar.GalleryContainer
    Friend WithEvents ItemContainerRecent As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents SuperTooltipLocalHelp As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBoxApplyToAllDocuments As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxApplyToAllActivities As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These are the only spelling components declared, and both are WithEvents, so their events
    ''' can be bound with Handles clauses like the other controls.
    ''' </summary>
    Friend WithEvents RapidSpellAsYouType1 As Keyoti.RapidSpell.RapidSpellAsYouType
    Friend WithEvents RapidSpellDialogCoupler1 As Keyoti.RapidSpell.RapidSpellAYTDialogCoupler


#Region "Member Declarations"

    ''' <summary>
    ''' The suggestion arrays are declared without bounds, so they stay Nothing until assigned, and
    ''' reading their Length or looping over them before then throws a NullReferenceException.
    ''' </summary>
    Private synonyms As ToolStripMenuItem
    Private synonymSuggestions() As ToolStripItem
    Private thesaurus As ToolStripMenuItem
    Private noSuggs As ToolStripMenuItem
    Private autoCorrect As ToolStripMenuItem
    Private spellCheck As ToolStripMenuItem
    Private spellSuggestions() As ToolStripItem
    Private noSpellingSuggs As ToolStripMenuItem

    ''' <summary>
    ''' Like every Integer field it starts at 0, and nothing in these declarations sets another
    ''' value.
    ''' </summary>
    Private m_checkPrint As Integer
    ''' <summary>
    ''' All Boolean fields in this region start False until something assigns them.
    ''' </summary>
    Private m_blockEvents As Boolean
    Private m_noFile As Boolean

    Private m_makeBold As Boolean
    Private m_makeItalic As Boolean
    Private m_makeUnderline As Boolean
    ''' <summary>
    ''' A String field starts as Nothing until it is assigned.
    ''' </summary>
    Private m_startingRtf As String

    ''' <summary>
    ''' Point is a structure, so this field starts at (0, 0) rather than Nothing and can never be
    ''' null.
    ''' </summary>
    Private m_spellCheckLocation As Point
#End Region

#Region "Properties"


#End Region

End Class

End Namespace
