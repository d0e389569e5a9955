' Stand-in for DevComponents DotNetBar (enumerations and look-only style objects), written for this program.
' The values the designers set on styles are kept; only a few of them (panel colours, borders) are drawn.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

    Public Enum eDotNetBarStyle
        OfficeXP = 0
        Office2003 = 1
        VS2005 = 2
        Office2007 = 3
        StyleManagerControlled = 4
        Office2010 = 5
        Windows7 = 6
        Metro = 7
    End Enum

    Public Enum eCornerType
        Inherit = 0
        Square = 1
        Rounded = 2
        Diagonal = 3
    End Enum

    Public Enum eColorSchemePart
        None = 0
        BarBackground
        BarBackground2
        BarDockedBorder
        ItemText
        ItemCheckedBackground
        ItemPressedBackground
        ItemPressedBackground2
        ItemPressedBorder
        ItemPressedText
        ListItemColorSchemeAlt
        MenuBackground
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
        RibbonPanelBackground
    End Enum

    Public Enum eBorderType
        None = 0
        SingleLine = 1
    End Enum

    <Flags()> Public Enum eBorderSide
        None = 0
        Left = 1
        Right = 2
        Top = 4
        Bottom = 8
        All = Left Or Right Or Top Or Bottom
    End Enum

    Public Enum eButtonColor
        Flat = 0
        BlueWithBackground
        OrangeWithBackground
        Office2007WithBackground
    End Enum

    Public Enum eButtonStyle
        [Default] = 0
        TextOnlyAlways
        ImageAndText
    End Enum

    Public Enum eImagePosition
        Left = 0
        Right
        Top
        Bottom
    End Enum

    Public Enum eOrientation
        Horizontal = 0
        Vertical = 1
    End Enum

    Public Enum eHorizontalItemsAlignment
        Left = 0
        Center
        Far
    End Enum

    Public Enum eItemAlignment
        Near = 0
        Far
    End Enum

    Public Enum eHotTrackingStyle
        [Default] = 0
        None
        Image
    End Enum

    Public Enum eGrabHandleStyle
        None = 0
        Caption
    End Enum

    Public Enum eLayoutType
        Toolbar = 0
        DockContainer
    End Enum

    Public Enum eSplitterStyle
        [Default] = 0
        Office2007 = 1
    End Enum

    Public Enum eStyleBorderType
        None = 0
        Solid
    End Enum

    Public Enum eStyleTextAlignment
        Near = 0
        Center
        Far
    End Enum

    Public Enum eSuperTabStyle
        Office2007 = 0
        Office2010BackstageBlue
        VS2005
    End Enum

    Public Enum eTabStripAlignment
        Top = 0
        Bottom
        Left
        Right
    End Enum

    Public Enum eTabStripStyle
        Flat = 0
        Metro
    End Enum

    Public Enum eTooltipColor
        [Default] = 0
        Yellow
        Lemon
        Gray
        System
        Office2003
        BackstageYellow
    End Enum

    ''' <summary>Keyboard shortcuts; each value is the WinForms Keys value of the key combination.</summary>
    Public Enum eShortcut
        None = 0
        F1 = Keys.F1
        F2 = Keys.F2
        F5 = Keys.F5
        F7 = Keys.F7
        ShiftF7 = Keys.Shift Or Keys.F7
        CtrlA = Keys.Control Or Keys.A
        CtrlC = Keys.Control Or Keys.C
        CtrlG = Keys.Control Or Keys.G
        CtrlN = Keys.Control Or Keys.N
        CtrlO = Keys.Control Or Keys.O
        CtrlP = Keys.Control Or Keys.P
        CtrlS = Keys.Control Or Keys.S
        CtrlV = Keys.Control Or Keys.V
        CtrlX = Keys.Control Or Keys.X
        CtrlY = Keys.Control Or Keys.Y
        CtrlZ = Keys.Control Or Keys.Z
        Del = Keys.Delete
        Ins = Keys.Insert
    End Enum

    ''' <summary>Style of an element (background, title, border): kept, mostly not drawn.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ElementStyle
        Public Property [Class] As String = ""
        Public Property CornerType As eCornerType = eCornerType.Inherit
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property Font As Font
        Public Property TextAlignment As eStyleTextAlignment = eStyleTextAlignment.Near
        Public Property TextColorSchemePart As eColorSchemePart = eColorSchemePart.None
        Public Property BorderColorSchemePart As eColorSchemePart = eColorSchemePart.None
        Public Property BorderLeft As eStyleBorderType = eStyleBorderType.None
        Public Property BorderLeftColorSchemePart As eColorSchemePart = eColorSchemePart.None
        Public Property BorderLeftWidth As Integer
        Public Property BorderRightWidth As Integer
        Public Property BorderTopWidth As Integer
        Public Property BorderBottom As eStyleBorderType = eStyleBorderType.None
        Public Property BorderBottomColor As Color = Color.Empty
        Public Property BorderBottomColorSchemePart As eColorSchemePart = eColorSchemePart.None
        Public Property BorderBottomWidth As Integer
        Public Property MarginLeft As Integer
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
        Public Property PaddingTop As Integer
        Public Property PaddingBottom As Integer
    End Class

    ''' <summary>A colour of a panel style: a fixed colour or a colour-scheme part.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ColorEx
        Private ReadOnly m_owner As ItemStyle
        Private m_color As Color = Color.Empty
        Private m_alpha As Byte = 255
        Private m_part As eColorSchemePart = eColorSchemePart.None

        Friend Sub New(ByVal owner As ItemStyle)
            m_owner = owner
        End Sub

        Public Property Color As Color
            Get
                Return m_color
            End Get
            Set(ByVal value As Color)
                m_color = value
                m_owner.RaiseChanged()
            End Set
        End Property

        Public Property Alpha As Byte
            Get
                Return m_alpha
            End Get
            Set(ByVal value As Byte)
                m_alpha = value
                m_owner.RaiseChanged()
            End Set
        End Property

        Public Property ColorSchemePart As eColorSchemePart
            Get
                Return m_part
            End Get
            Set(ByVal value As eColorSchemePart)
                m_part = value
                m_owner.RaiseChanged()
            End Set
        End Property

        ''' <summary>The colour to draw with (alpha applied), or Color.Empty when only a scheme part is set.</summary>
        Friend ReadOnly Property Effective As Color
            Get
                ' A scheme part on its own never yields a colour in this stub, whereas DotNetBar
                ' looks the part up in its active colour scheme.
                If m_color.IsEmpty Then Return Color.Empty
                If m_alpha < 255 Then Return Color.FromArgb(m_alpha, m_color)
                Return m_color
            End Get
        End Property
    End Class

    ''' <summary>Style of a PanelEx: background colours become BackColor, the border is drawn.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ItemStyle
        Private m_border As eBorderType = eBorderType.None
        Private m_side As eBorderSide = eBorderSide.All
        Friend Event Changed As EventHandler

        Public Sub New()
            BackColor1 = New ColorEx(Me)
            BackColor2 = New ColorEx(Me)
            BorderColor = New ColorEx(Me)
            ForeColor = New ColorEx(Me)
        End Sub

        Public ReadOnly Property BackColor1 As ColorEx
        Public ReadOnly Property BackColor2 As ColorEx
        Public ReadOnly Property BorderColor As ColorEx
        Public ReadOnly Property ForeColor As ColorEx
        Public Property Alignment As StringAlignment = StringAlignment.Near
        ''' <summary>
        ''' The angle is only stored, because this stub draws no gradient from BackColor1 to
        ''' BackColor2 as DotNetBar does.
        ''' </summary>
        Public Property GradientAngle As Integer

        Public Property Border As eBorderType
            Get
                Return m_border
            End Get
            Set(ByVal value As eBorderType)
                m_border = value
                RaiseChanged()
            End Set
        End Property

        Public Property BorderSide As eBorderSide
            Get
                Return m_side
            End Get
            Set(ByVal value As eBorderSide)
                m_side = value
                RaiseChanged()
            End Set
        End Property

        Friend Sub RaiseChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
