Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormOptions
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these fields reachable from any code in the same assembly, and WithEvents lets
    ''' Handles clauses that name a field bind to its events; assigning another instance to the
    ''' field moves those bindings to the new object.
    ''' </summary>
    Friend WithEvents ButtonDesignObjects As System.Windows.Forms.Button
    Friend WithEvents TextBoxDesignObjects As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Fields typed from DevComponents.DotNetBar need that library referenced for the form to
    ''' compile and load.
    ''' </summary>
    Friend WithEvents SuperTabControlPanel7 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents PanelEx7 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SuperTabItemDisplay As DevComponents.DotNetBar.SuperTabItem
    ''' <summary>
    ''' These ComboBoxEx fields share one type, so one handler can list several of them in a single
    ''' Handles clause.
    ''' </summary>
    Friend WithEvents ComboBoxBackground As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxBackupInterval As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxDictionaries As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxScript As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ComboBoxAlphabet As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents PictureBoxBackgroundPreview As System.Windows.Forms.PictureBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents PanelBackgroundPic As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ComboBoxTheme As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents PanelThemePreview1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelThemePreview2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ComboBoxNumberingScript As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TextBoxNumberingScript As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' SuperTooltip is declared as a field like the controls, so it is reachable and event-bindable
    ''' the same way.
    ''' </summary>
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Every field here stays Nothing until assigned, and reading a member through it before then
    ''' throws NullReferenceException.
    ''' </summary>
    Friend WithEvents LabelAutoSpellCheckNote As System.Windows.Forms.Label

End Class
