Namespace Wordlists
Partial Class WordlistEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents PanelGrid As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelBottom As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents RibbonPanelHome As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBarHelp As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemOptions As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarProofing As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemSpellCheck As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemThesaurus As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemDictionary As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarEdit As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemPaste As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemCut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemCopy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarPrinting As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemPrint As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemPrintPreview As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarFile As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemNew As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemOpen As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSave As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSaveAs As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Thesaurus1 As Keyoti.Thesaurus.Windows.Thesaurus
    Friend WithEvents RibbonBarUndoRedo As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemUndo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemRedo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarData As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItemImportList As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemExportList As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemTextDistiller As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemSearch As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarGrid As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer9 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemInsertRow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItemDeleteRow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBarActivate As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer11 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents ButtonItemActivateAll As DevComponents.DotNetBar.ButtonItem
End Class
End Namespace
