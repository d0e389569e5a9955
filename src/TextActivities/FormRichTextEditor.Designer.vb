Namespace TextActivities
Partial Class FormRichTextEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents RichTextBox1 As ZallaLor.AYTRichTextBoxPrintControl.RichTextBoxControl
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStripCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RapidSpellDialog1 As Keyoti.RapidSpell.RapidSpellDialog
    Friend WithEvents Thesaurus1 As Keyoti.Thesaurus.Windows.Thesaurus
    Friend WithEvents ContextMenuStripPasteUnformatted As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonItem6 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem9 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem10 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarFont As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer5 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemBold As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemItalic As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemUnderline As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSubscript As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSuperscript As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemClear As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelBase As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RibbonPanelHome As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBarOptions As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarUndoRedo As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer13 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemUndo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRedo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarProofing As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemSpellCheck As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemThesaurus As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarEdit As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemPaste As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer18 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemCut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCopy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarPrinting As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemPrint As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPrintPreview As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarFile As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemOpen As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer19 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemNew As DevComponents.DotNetBar.ButtonItem
End Class
End Namespace
