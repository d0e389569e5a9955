' Stand-in for Keyoti Thesaurus's dialog parts (Keyoti.Thesaurus.Windows): IThesaurusControl (the
' panel contract the program's Basic.CustomThesaurusControl implements), the default panel, the
' two providers the designers assign, and the dialog form that hosts the panel.

Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.Keyoti.Thesaurus.Windows

    ''' <summary>The controls of a thesaurus panel, which the Thesaurus component fills and drives.</summary>
    Public Interface IThesaurusControl
        ReadOnly Property ReplaceButton As Button
        ReadOnly Property LookUpButton As Button
        ReadOnly Property CancelButton As Button
        ReadOnly Property PreviousButton As Button
        ReadOnly Property ReplaceTextBox As TextBox
        ReadOnly Property LookUpListComboBox As ComboBox
        ReadOnly Property MeaningsListBox As ListBox
        ReadOnly Property SynonymsListBox As ListBox
        Property Dock As DockStyle
        ReadOnly Property IsDisposed As Boolean
        Property Location As Point
        Property Size As Size
        Property TabIndex As Integer
    End Interface

    ''' <summary>The plain thesaurus panel used when no other control is provided.</summary>
    Public Class DefaultThesaurusControl
        Inherits UserControl
        Implements IThesaurusControl

        Private ReadOnly m_lookUpList As New ComboBox()
        Private ReadOnly m_meanings As New ListBox()
        Private ReadOnly m_synonyms As New ListBox()
        Private ReadOnly m_replaceBox As New TextBox()
        Private ReadOnly m_replace As New Button()
        Private ReadOnly m_lookUp As New Button()
        Private ReadOnly m_previous As New Button()
        Private ReadOnly m_cancel As New Button()

        Public Sub New()
            Size = New Size(432, 224)
            Dim lookedUpLabel As New Label() With {.Text = "Looked up:", .Bounds = New Rectangle(8, 8, 200, 16)}
            m_lookUpList.Bounds = New Rectangle(8, 26, 200, 21)
            m_lookUpList.DropDownStyle = ComboBoxStyle.DropDownList
            Dim meaningsLabel As New Label() With {.Text = "Meanings:", .Bounds = New Rectangle(8, 54, 200, 16)}
            m_meanings.Bounds = New Rectangle(8, 72, 200, 110)
            m_meanings.IntegralHeight = False
            Dim replaceLabel As New Label() With {.Text = "Replace with synonym:", .Bounds = New Rectangle(220, 8, 200, 16)}
            m_replaceBox.Bounds = New Rectangle(220, 26, 200, 21)
            m_synonyms.Bounds = New Rectangle(220, 54, 200, 128)
            m_synonyms.IntegralHeight = False
            m_replace.Bounds = New Rectangle(8, 190, 96, 26) : m_replace.Text = "&Replace"
            m_lookUp.Bounds = New Rectangle(112, 190, 96, 26) : m_lookUp.Text = "&Look Up"
            m_previous.Bounds = New Rectangle(220, 190, 96, 26) : m_previous.Text = "&Previous"
            m_cancel.Bounds = New Rectangle(324, 190, 96, 26) : m_cancel.Text = "Cancel"
            Controls.AddRange(New Control() {lookedUpLabel, m_lookUpList, meaningsLabel, m_meanings, replaceLabel, m_replaceBox, m_synonyms, m_replace, m_lookUp, m_previous, m_cancel})
        End Sub

        Public ReadOnly Property ReplaceButton As Button Implements IThesaurusControl.ReplaceButton
            Get
                Return m_replace
            End Get
        End Property

        Public ReadOnly Property LookUpButton As Button Implements IThesaurusControl.LookUpButton
            Get
                Return m_lookUp
            End Get
        End Property

        Public ReadOnly Property CancelButton As Button Implements IThesaurusControl.CancelButton
            Get
                Return m_cancel
            End Get
        End Property

        Public ReadOnly Property PreviousButton As Button Implements IThesaurusControl.PreviousButton
            Get
                Return m_previous
            End Get
        End Property

        Public ReadOnly Property ReplaceTextBox As TextBox Implements IThesaurusControl.ReplaceTextBox
            Get
                Return m_replaceBox
            End Get
        End Property

        Public ReadOnly Property LookUpListComboBox As ComboBox Implements IThesaurusControl.LookUpListComboBox
            Get
                Return m_lookUpList
            End Get
        End Property

        Public ReadOnly Property MeaningsListBox As ListBox Implements IThesaurusControl.MeaningsListBox
            Get
                Return m_meanings
            End Get
        End Property

        Public ReadOnly Property SynonymsListBox As ListBox Implements IThesaurusControl.SynonymsListBox
            Get
                Return m_synonyms
            End Get
        End Property

        Private Property IThesaurusControl_Dock As DockStyle Implements IThesaurusControl.Dock
            Get
                Return Dock
            End Get
            Set(ByVal value As DockStyle)
                Dock = value
            End Set
        End Property

        Private ReadOnly Property IThesaurusControl_IsDisposed As Boolean Implements IThesaurusControl.IsDisposed
            Get
                Return IsDisposed
            End Get
        End Property

        Private Property IThesaurusControl_Location As Point Implements IThesaurusControl.Location
            Get
                Return Location
            End Get
            Set(ByVal value As Point)
                Location = value
            End Set
        End Property

        Private Property IThesaurusControl_Size As Size Implements IThesaurusControl.Size
            Get
                Return Size
            End Get
            Set(ByVal value As Size)
                Size = value
            End Set
        End Property

        Private Property IThesaurusControl_TabIndex As Integer Implements IThesaurusControl.TabIndex
            Get
                Return TabIndex
            End Get
            Set(ByVal value As Integer)
                TabIndex = value
            End Set
        End Property
    End Class

    ''' <summary>Makes the thesaurus panel (override to supply another IThesaurusControl).</summary>
    Public Class DefaultThesaurusControlProvider
        Public Overridable Function CreateThesaurusControl() As IThesaurusControl
            Return New DefaultThesaurusControl()
        End Function
    End Class

    ''' <summary>Makes the dialog form that hosts the panel.</summary>
    Public Class DefaultDialogFormProvider
        Public Overridable Function CreateDialogForm(ByVal control As IThesaurusControl) As ThesaurusDialogForm
            Return New ThesaurusDialogForm(control)
        End Function
    End Class

    ''' <summary>The thesaurus dialog: a fixed form holding one thesaurus panel.</summary>
    Public Class ThesaurusDialogForm
        Inherits Form

        Private ReadOnly m_control As IThesaurusControl

        Public Sub New(ByVal control As IThesaurusControl)
            m_control = control
            Text = "Thesaurus"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = control.Size
            control.Location = Point.Empty
            Dim asControl As Control = TryCast(control, Control)
            If asControl IsNot Nothing Then Controls.Add(asControl)
            CancelButton = control.CancelButton
        End Sub

        Public ReadOnly Property ThesaurusControl As IThesaurusControl
            Get
                Return m_control
            End Get
        End Property
    End Class

End Namespace
