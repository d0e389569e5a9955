' Abstract base for exercise items on a worksheet. It adds layout and formatting state to Item,
' along with an exercise-number label that moves with the item. Its overridable calculate, acquire
' and apply hooks are empty or return empty defaults, so subclasses supply the real behaviour. The
' positioning overrides keep ExerciseNumber in step with the inherited Left and Top.
' SetLocationLeft right-aligns the number inside ExerciseNumberingWidth, so the label's Width must
' already be measured by RefreshExerciseNumber before the item is placed.
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Components
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Namespace Items

    Public MustInherit Class ActivityItem
        Inherits Item

#Region " Spacing Constants "

        '***************************************************************************
        'The following four constants may be adjusted to "fine-tune" the spacing 
        'between different elements of a VOCABULARY WorksheetFactory exercises.
        '***************************************************************************
        'These four, in increasing order, will increase the space between the
        'right edge of the widest Exercise Number Label and the left-aligned
        'vertical center of the Operator.  In the two column mode landscape
        'orientation, the two larger spacing constants may be useful in maintaining
        'white space between the two columns of exercises at larger zoom settings.
        Public Const Spacing1 As Integer = 1
        Public Const Spacing2 As Integer = 2
        Public Const Spacing3 As Integer = 3
        Public Const Spacing4 As Integer = 4

#End Region

#Region " Properties "

        ''' <summary>
        ''' Name starts as String.Empty rather than Nothing, so it can be read or concatenated
        ''' before anything assigns it.
        ''' </summary>
        Private _name As String = String.Empty
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal Value As String)
                _name = Value
            End Set
        End Property

        Private _orientation As OrientationEnumeration
        Public Property Orientation() As OrientationEnumeration
            Get
                Return _orientation
            End Get
            Set(ByVal Value As OrientationEnumeration)
                _orientation = Value
            End Set
        End Property

        ''' <summary>
        ''' OuterWidth, MaxWidth, InnerWidth, InnerWidthSansAnswer and InnerHeight are plain stored
        ''' values; nothing in this class computes or reads them, so they hold whatever the
        ''' CalculateXXX overrides or callers assign.
        ''' </summary>
        Private _outerWidth As Integer
        Public Property OuterWidth() As Integer
            Get
                Return _outerWidth
            End Get
            Set(ByVal Value As Integer)
                _outerWidth = Value
            End Set
        End Property

        Private _maxWidth As Integer
        Public Property MaxWidth() As Integer
            Get
                Return _maxWidth
            End Get
            Set(ByVal Value As Integer)
                _maxWidth = Value
            End Set
        End Property

        Private _innerWidth As Integer
        Public Property InnerWidth() As Integer
            Get
                Return _innerWidth
            End Get
            Set(ByVal Value As Integer)
                _innerWidth = Value
            End Set
        End Property

        Private _innerWidthSansAnswer As Integer
        Public Property InnerWidthSansAnswer() As Integer
            Get
                Return _innerWidthSansAnswer
            End Get
            Set(ByVal Value As Integer)
                _innerWidthSansAnswer = Value
            End Set
        End Property

        Private _innerHeight As Integer
        Public Property InnerHeight() As Integer
            Get
                Return _innerHeight
            End Get
            Set(ByVal Value As Integer)
                _innerHeight = Value
            End Set
        End Property

        ''' <summary>
        ''' Right is stored independently of the inherited Left and Width; SetLocationLeft and
        ''' AdjustLocationLeft do not update it when the item moves.
        ''' </summary>
        Private _right As Integer
        Public Property Right() As Integer
            Get
                Return _right
            End Get
            Set(ByVal Value As Integer)
                _right = Value
            End Set
        End Property

        Private _first As Boolean
        Public Property First() As Boolean
            Get
                Return _first
            End Get
            Set(ByVal Value As Boolean)
                _first = Value
            End Set
        End Property

        ''' <summary>
        ''' Font and Color here are separate from the exercise number's font and color, which
        ''' RefreshExerciseNumber takes from its own arguments.
        ''' </summary>
        Private _font As Font
        Public Property Font() As Font
            Get
                Return _font
            End Get
            Set(ByVal Value As Font)
                _font = Value
            End Set
        End Property

        Private _color As Color
        Public Property Color() As Color
            Get
                Return _color
            End Get
            Set(ByVal Value As Color)
                _color = Value
            End Set
        End Property

        ''' <summary>
        ''' Storing a new KeyColor does not by itself recolour anything; ApplyKeyColorChange is the
        ''' hook for that and is empty in this base class.
        ''' </summary>
        Private _keyColor As Color
        Public Property KeyColor() As Color
            Get
                Return _keyColor
            End Get
            Set(ByVal Value As Color)
                _keyColor = Value
            End Set
        End Property

        Private _formatStyle As ExerciseFormatStyleEnumeration
        Public Property FormatStyle() As ExerciseFormatStyleEnumeration
            Get
                Return _formatStyle
            End Get
            Set(ByVal Value As ExerciseFormatStyleEnumeration)
                _formatStyle = Value
            End Set
        End Property

        ''' <summary>
        ''' The label is created inline so every instance has one from construction; the positioning
        ''' methods use it without a null check, so assigning Nothing to ExerciseNumber makes them
        ''' throw.
        ''' </summary>
        Private _exerciseNumber As New XLabel
        Public Property ExerciseNumber() As XLabel
            Get
                Return _exerciseNumber
            End Get
            Set(ByVal Value As XLabel)
                _exerciseNumber = Value
            End Set
        End Property

        Private _numberingStyle As NumberingStyle = NumberingStyle.Period
        Public Property NumberingStyle() As NumberingStyle
            Get
                Return _numberingStyle
            End Get
            Set(ByVal Value As NumberingStyle)
                _numberingStyle = Value
            End Set
        End Property

        Private _answerLineWidth As Integer
        Public Property AnswerLineWidth() As Integer
            Get
                Return _answerLineWidth
            End Get
            Set(ByVal Value As Integer)
                _answerLineWidth = Value
            End Set
        End Property

        Private _answerLineVisible As Boolean
        Public Property AnswerLineVisible() As Boolean
            Get
                Return _answerLineVisible
            End Get
            Set(ByVal Value As Boolean)
                _answerLineVisible = Value
            End Set
        End Property

        Private _exerciseNumberingAreaWidth As Integer
        Public Property ExerciseNumberingAreaWidth() As Integer
            Get
                Return _exerciseNumberingAreaWidth
            End Get
            Set(ByVal Value As Integer)
                _exerciseNumberingAreaWidth = Value
            End Set
        End Property

        ''' <summary>
        ''' ExerciseNumberingWidth is the band, measured from the item's Left, at whose right edge
        ''' SetLocationLeft places the number label.
        ''' </summary>
        Private _exerciseNumberingWidth As Integer
        Public Property ExerciseNumberingWidth() As Integer
            Get
                Return _exerciseNumberingWidth
            End Get
            Set(ByVal Value As Integer)
                _exerciseNumberingWidth = Value
            End Set
        End Property

        'This property alters the absolute distance between the right edge
        'of the exercise numbering label and the left edge of the vertical center
        'of the operator of arithmetic exercises. Operand Spacer may possess one
        'of four positive integer values that were initially defined during the
        'development of Worksheet Factory 3.
        Private _operandSpacer As Integer = 2
        ''' <summary>
        ''' The setter accepts any integer; nothing here checks the value against Spacing1 through
        ''' Spacing4.
        ''' </summary>
        Public Property OperandSpacer() As Integer
            Get
                Return _operandSpacer
            End Get
            Set(ByVal Value As Integer)
                _operandSpacer = Value
            End Set
        End Property

        Private _exerciseIndex As Integer
        Public Property ExerciseIndex() As Integer
            Get
                Return _exerciseIndex
            End Get
            Set(ByVal Value As Integer)
                _exerciseIndex = Value
            End Set
        End Property

        Private _currencyAlignmentFactor As Integer
        Public Property CurrencyAlignmentFactor() As Integer
            Get
                Return _currencyAlignmentFactor
            End Get
            Set(ByVal Value As Integer)
                _currencyAlignmentFactor = Value
            End Set
        End Property
#End Region

        Protected Sub New()
            MyBase.New()

            ' Every derived exercise reports ItemType Activity unless a subclass constructor
            ' overwrites it afterwards.
            ItemType = ItemTypeEnumeration.Activity
        End Sub

#Region " ApplyXXX Methods "
        Public Overridable Sub ApplyKeyColorChange(ByVal keyColor As Color)

        End Sub
#End Region

#Region " CalculateXXX Methods "
        ''' <summary>
        ''' CalculateSolution, CalculateDimensions and RecalculateDimensions do nothing here, so
        ''' calling them on a subclass without overrides leaves every width and height property
        ''' unchanged.
        ''' </summary>
        Public Overridable Sub CalculateSolution()

        End Sub
        Public Overridable Sub CalculateDimensions()

        End Sub

        ''' <summary>
        ''' The base ignores newWidth entirely.
        ''' </summary>
        Public Overridable Sub RecalculateDimensions(ByVal newWidth As Integer)

        End Sub
#End Region

#Region " AcquireXXX Methods "
        ''' <summary>
        ''' Returns 0, so a caller adding up widths treats an item without an override as having no
        ''' answer label.
        ''' </summary>
        Public Overridable Function AcquireAnswerLabelWidth() As Integer
            Return 0
        End Function
#End Region

#Region " Methods "
        ''' <summary>
        ''' Returns String.Empty rather than Nothing, so callers can measure or concatenate the
        ''' result without a null check.
        ''' </summary>
        Public Overridable Function AcquireFormattedSolution() As String
            Return String.Empty
        End Function

        Public Overridable Function AcquireClue() As String
            Return String.Empty
        End Function

        ''' <summary>
        ''' Both this and ApplyAnswerLineFormatChange below are empty hooks; changes only take
        ''' effect in subclasses that override them.
        ''' </summary>
        Public Overridable Sub ApplyFontColorChange(ByVal newColor As Color)

        End Sub

        Public Overridable Sub ApplyAnswerLineFormatChange(ByVal lineColor As Color, ByVal lineWidth As Integer)

        End Sub

        ''' <summary>
        ''' Font and color are set before CalculateDimensions so the measured size reflects them,
        ''' and SetLocationLeft then uses that measured Width; call this before positioning the
        ''' item, or the number is right-aligned with a stale width.
        ''' </summary>
        Public Sub RefreshExerciseNumber(ByVal numberingFont As Font, ByVal numberingColor As Color)
            ExerciseNumber.Font = numberingFont
            ExerciseNumber.Color = numberingColor
            ExerciseNumber.CalculateDimensions()
            ExerciseNumber.Alignment = StringAlignment.Center
            ExerciseNumber.LineAlignment = StringAlignment.Center
        End Sub
#End Region

        Public Overrides Sub SetLocationLeft(ByVal left As Integer, ByVal columnWidth As Integer)
            MyBase.Left = left
            ' Right-aligns the number in the numbering band: with left 100, ExerciseNumberingWidth
            ' 40 and a label width of 15, the number's Left is 125 and its right edge is at 140,
            ' whatever the digit count.
            ExerciseNumber.Left = left + ExerciseNumberingWidth - ExerciseNumber.Width
        End Sub

        Public Overrides Sub SetLocationTop(ByVal top As Integer)
            MyBase.Top = top
            ' The number shares the item's top edge; any vertical centring comes from the
            ' LineAlignment set in RefreshExerciseNumber, not from an offset here.
            ExerciseNumber.Top = MyBase.Top
        End Sub

        Public Overrides Sub AdjustLocationLeft(ByVal leftAdjustment As Integer)
            ' Both are shifted by the same delta, preserving the offset from SetLocationLeft; a
            ' label width changed after placement is not picked up until SetLocationLeft runs
            ' again.
            MyBase.Left += leftAdjustment
            ExerciseNumber.Left += leftAdjustment
        End Sub

        Public Overrides Sub AdjustLocationTop(ByVal topAdjustment As Integer)
            MyBase.Top += topAdjustment
            ExerciseNumber.Top += topAdjustment
        End Sub
        Public Sub SetExerciseNumber(ByVal number As String, ByVal drawInCircle As Boolean)
            ' A Nothing number leaves both the text and the circle flag unchanged, while an empty
            ' string is accepted and stored.
            If Not number Is Nothing Then
                ExerciseNumber.Text = number
                ExerciseNumber.DrawInCircle = drawInCircle
            End If
        End Sub

    End Class

End Namespace
