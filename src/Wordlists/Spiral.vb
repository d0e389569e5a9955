Option Strict On

Imports System.Globalization
Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing
Imports VisualHint.SmartPropertyGrid

Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports ZallaLor.VocabularyWF5.Components
Imports ZallaLor.VocabularyWF5.MyCollections
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Wordlists.WordItem


Namespace Wordlists


''' -----------------------------------------------------------------------------
''' <summary>
'''    A spiral puzzle.
''' </summary>
''' -----------------------------------------------------------------------------
Public Class Spiral
	Inherits WordlistActivity
 

#Region " Member Variables "

   ''' <summary>
   ''' Words in puzzle order. A word's index here becomes its Tag1 number on the grid and its
   ''' position in the word and clue banks.
   ''' </summary>
   Private m_activeWords As New TCollection(Of WordItem)
   Private _myTable As New SpiralTable
   Private _direction As DirectionEnumeration = DirectionEnumeration.DirectionIn
	Private _concatenate As Boolean = True
   Private _squareSize As Integer = 25
   Private _gridLineColor As Color = Color.Silver
   Private _gridLineWidth As Integer = 1
   Private _spiralLineColor As Color = Color.Black
   Private _spiralLineWidth As Integer = 2
   Private _editNumberingFont As String = String.Empty   ' see properties
   ''' <summary>
   ''' Set in the constructor before anything else can run. The SquareSize setter reads
   ''' MyNumberingFont.Name, so it must never be Nothing at that point.
   ''' </summary>
   Private _myNumberingFont As Font   ' see properties
   Private _numberingColor As Color = Color.Black
   Private _badWordOptions As New BadWordCheckProperties

#End Region

#Region " Public Properties "

   Public Property MyTable() As SpiralTable
      Get
         Return _myTable
      End Get
      Set(ByVal Value As SpiralTable)
         _myTable = Value
      End Set
   End Property

   <Browsable(True)> _
   <PropertyValueDisplayedAs(New String() {"In", "Out"})> _
   Public Property Direction() As DirectionEnumeration
      Get
         Return _direction
      End Get
      Set(ByVal Value As DirectionEnumeration)
         _direction = Value
      End Set
   End Property

   <Browsable(True)> _
   <PropertyValueDisplayedAs(New String() {"", ""})> _
   Public Property Concatenate() As Boolean
      Get
			Return _concatenate
      End Get
      Set(ByVal Value As Boolean)
			_concatenate = Value
      End Set
   End Property

   ''' <summary>
   ''' Shadows hides the base TextCase, so code holding a base-typed reference sees the base
   ''' property, not this one. The grid row and RefreshTable both use this one, which defaults to
   ''' Uppercase.
   ''' </summary>
   <Browsable(True)> _
  <PropertyValueDisplayedAs(New String() {"Lowercase", "Uppercase", "Original Case"})> _
  Public Shadows Property TextCase As TextCaseExtendedEnumeration = TextCaseExtendedEnumeration.Uppercase

	<Browsable(True)> _
  <PropertyValidator(GetType(PropertyValidatorMinMax), New Object() {15, 50})> _
  Public Property SquareSize() As Integer
     Get
        Return _squareSize
     End Get
     Set(ByVal Value As Integer)
        ' Any assignment, including one made while reading a document, replaces both font sizes. A
        ' numbering font set before SquareSize therefore loses its size. Sizes are rounded to
        ' whole points with ties going to even. For example, 25 gives 11 pt letters and 6 pt
        ' numbers, 15 gives 7 and 4, and 50 gives 22 and 12.
        _squareSize = Value
		  ' set the default font sizes based on the new square size
		  Appearance.MyFont = New Font(Appearance.MyFont.Name, CSng(CInt(_squareSize * 0.45)), Appearance.MyFont.Style)
		  MyNumberingFont = New Font(MyNumberingFont.Name, CSng(CInt(_squareSize * 0.25)), MyNumberingFont.Style)
     End Set
  End Property

  <Browsable(True)> _
  <Editor(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
  <ForceEditor()> _
  Public Property GridLineColor() As Color
     Get
        Return _gridLineColor
     End Get
     Set(ByVal Value As Color)
        _gridLineColor = Value
     End Set
  End Property

  <Browsable(True)> _
  <PropertyValidator(GetType(PropertyValidatorMinMax), New Object() {1, 10})> _
  Public Property GridLineWidth() As Integer
     Get
        Return _gridLineWidth
     End Get
     Set(ByVal Value As Integer)
        _gridLineWidth = Value
     End Set
  End Property

  <Browsable(True)> _
  <Editor(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
  <ForceEditor()> _
  Public Property SpiralLineColor() As Color
     Get
        Return _spiralLineColor
     End Get
     Set(ByVal Value As Color)
        _spiralLineColor = Value
     End Set
  End Property

  <Browsable(True)> _
  <PropertyValidator(GetType(PropertyValidatorMinMax), New Object() {1, 10})> _
  Public Property SpiralLineWidth() As Integer
     Get
        Return _spiralLineWidth
     End Get
     Set(ByVal value As Integer)
        _spiralLineWidth = value
     End Set
  End Property

   Public Property EditNumberingFont() As String
      Get
         Return _editNumberingFont
      End Get
      Set(ByVal value As String)
         _editNumberingFont = value
      End Set
   End Property

   <Browsable(True)> _
   Public Property MyNumberingFont() As Font
      Get
         Return _myNumberingFont
      End Get
      Set(ByVal value As Font)
         _myNumberingFont = value
         If _myNumberingFont IsNot Nothing Then
            ' Keeps the display text in step with the font, e.g. "<name>, 8, Bold". Assign through
            ' MyNumberingFont rather than EditNumberingFont, which never changes the font.
            EditNumberingFont = _myNumberingFont.Name & ", " & _myNumberingFont.Size & _
                                     ", " & _myNumberingFont.Style.ToString
         Else
            EditNumberingFont = String.Empty
         End If
      End Set
   End Property

   <Browsable(True)> _
   <Editor(GetType(EditorColor), GetType(System.Drawing.Design.UITypeEditor))> _
   <ForceEditor()> _
   Public Property NumberingColor() As Color
      Get
         Return _numberingColor
      End Get
      Set(ByVal value As Color)
         _numberingColor = value
      End Set
   End Property

   Public Property BadWordOptions() As BadWordCheckProperties
      Get
         Return _badWordOptions
      End Get
      Set(ByVal value As BadWordCheckProperties)
         _badWordOptions = value
      End Set
   End Property

#End Region

#Region " GetProperties "

	''' <summary>
	''' The numbers passed to AppendProperty are used as they stand. The Tag on each row tells the
	''' caller whether the words must be regenerated or only redrawn.
	''' </summary>
	Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
		If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

      Dim enumerator As PropertyEnumerator = GetInitialProperties(propGrid)
		Dim lastEnumerator As PropertyEnumerator = Nothing

      ' WordList Activity Group

      lastEnumerator = propGrid.AppendProperty(enumerator, 4, _
         "Number of Words", _
         Me, "NumberOfQuestions", "")
      lastEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      lastEnumerator.Property.Tag = PropertyTagEnumeration.ActivityGenerate
      lastEnumerator.Property.Comment = _
         "Set the number of questions in the activity. Range 1 to 100."

      lastEnumerator = propGrid.AppendProperty(enumerator, 3, _
         "Direction", _
         Me, "Direction", "")
      lastEnumerator.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
      lastEnumerator.Property.Value.Look = New PropertyRadioButtonLook
      ' Gives each radio button its own line. Two displayed values make the row twice as tall.
      lastEnumerator.Property.HeightMultiplier = _
								     lastEnumerator.Property.Value.GetDisplayedValues().Length
      lastEnumerator.Property.Comment = _
         "Specify the direction of the spiral."
      lastEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh

		lastEnumerator = propGrid.AppendProperty(enumerator, 2, _
			  "Concatenate", _
			  Me, "Concatenate", "")
		lastEnumerator.Property.Feel = propGrid.GetRegisteredFeel("checkbox")
		lastEnumerator.Property.Value.Look = New PropertyCheckboxLook
		' Concatenation is applied only in PrepareWordItems, after generation or opening. Toggling
		' it therefore takes effect only through regeneration, unlike the display-only rows.
		lastEnumerator.Property.Tag = PropertyTagEnumeration.ActivityGenerate
		lastEnumerator.Property.Comment = _
			"Determine whether compound, hyphenated, " & _
         "and punctuated words or phrases are concatenated."

      lastEnumerator = propGrid.AppendProperty(enumerator, 4, _
         "Square Size", Me, _
         "SquareSize", "")
      lastEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      lastEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
      lastEnumerator.Property.Comment = _
         "Specify the size of the spiral squares " & _
         "in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). " & _
         "Activity fonts will be automatically adjusted " & _
         "for best fit. Range 15 to 50."

      lastEnumerator = propGrid.AppendProperty(enumerator, 3, _
         "Text Case", Me, _
         "TextCase", "")
      lastEnumerator.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
      lastEnumerator.Property.Value.Look = New PropertyRadioButtonLook
      lastEnumerator.Property.HeightMultiplier = _
         lastEnumerator.Property.Value.GetDisplayedValues().Length
      lastEnumerator.Property.Comment = _
         "Specify the case the spiral letters are displayed in."
      lastEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh

      ' The grid shows the EditNumberingFont text. The font itself changes only through EditItem
      ' and the font dialog.
      lastEnumerator = propGrid.AppendProperty(enumerator, PropertyIdEnumeration.ButtonEditTableNumberingFont, _
         "Numbering Font", Me, _
         "EditNumberingFont", "")
      lastEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
      lastEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
      lastEnumerator.Property.Comment = _
         "The font used to display the spiral text. " & _
         "Press the ellipsis button to display the " & _
         "font selection dialog. Maximum font size " & _
         "is 144 points."

      lastEnumerator = propGrid.AppendProperty(enumerator, 1, _
         "Numbering Color", Me, _
         "NumberingColor", "")
      lastEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
      lastEnumerator.Property.Comment = _
         "The color used to display the spiral numbering. " & _
         "Press the ellipsis button to display the " & _
         "color selection dialog."

      lastEnumerator = propGrid.AppendProperty(enumerator, 1, _
         "Grid Line Color", Me, _
         "GridLineColor", "")
      lastEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
      lastEnumerator.Property.Comment = _
         "Specify the color used to display the grid lines. " & _
         "Press the ellipsis button to display the " & _
         "color selection dialog."

      lastEnumerator = propGrid.AppendProperty(enumerator, 4, _
         "Grid Line Width", Me, _
         "GridLineWidth", "")
      lastEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      lastEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
      lastEnumerator.Property.Comment = _
         "Set the width of the grid lines."

      lastEnumerator = propGrid.AppendProperty(enumerator, 1, _
         "Spiral Line Color", Me, _
         "SpiralLineColor", "")
      lastEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
      lastEnumerator.Property.Comment = _
         "Specify the color used to display the spiral line. " & _
         "Press the ellipsis button to display the " & _
         "color selection dialog."

      lastEnumerator = propGrid.AppendProperty(enumerator, 4, _
         "Spiral Line Width", Me, _
         "SpiralLineWidth", "")
      lastEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
      lastEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
      lastEnumerator.Property.Comment = _
         "Set the width of the spiral line."

      BadWordOptions.GetProperties(propGrid)
      GetFinalProperties(propGrid)
    End Sub

#End Region

#Region " Constructor "

   Public Sub New()
      MyBase.New()

      Dim newFont As Font = FontUtilities.AcquireDefaultDocumentFont
      ' The field initializer sets _squareSize directly, so the SquareSize setter does not run
      ' here. New documents keep this 8 pt numbering font until the square size is changed.
      MyNumberingFont = _
         FontUtilities.GetFontWithSafeStyle( _
            newFont.Name, 8.0F, newFont.Style)

      ElementName = "Wordlists.Spiral"
      Name = "Spiral"

      Instructions.MyText = _
         "Numbered clues appear below the spiral grid. " & _
         "Determine the word that matches the clue, and write " & _
         "that word in the spiral puzzle. The word does not overlap " & _
         "with the next word (marked by the next number) and it must " & _
         "be written in the correct direction (from a lower numbered " & _
         "space to a higher numbered space)."

      HasWordBank = True            'activity uses word bank
      HasCluesBank = True           'number of questions limited to available words
      CluesBank.Visible = True
      HasSubNumbering = False       'Designates a subordinate numbering sequence for one activity.
      CluesBank.IgnoreNumberingDirection = True
      NumberOfQuestions = 10     'default for a new document
   End Sub

#End Region

#Region " Generate Interface Data "

   ''' <summary>
   ''' PrepareWordItems must follow GenerateNewData, because it concatenates and rebuilds both banks
   ''' from the freshly chosen m_activeWords.
   ''' </summary>
   Public Overrides Sub ExerciseSetGenerate()
      GenerateNewData()
      PrepareWordItems()
      MyBase.ExerciseSetGenerate()
   End Sub

   ''' <summary>
   ''' Rebuilds the banks from the words read from the document. It also applies concatenation again
   ''' if Concatenate is set.
   ''' </summary>
   Public Overrides Sub SetupAfterOpen()
      PrepareWordItems()
      MyBase.SetupAfterOpen()
   End Sub

   ''' <summary>
   ''' The layout is recomputed from m_activeWords on every refresh. This is how Direction and other
   ''' DocumentRefresh changes reach the grid without choosing new words.
   ''' </summary>
   Public Overrides Sub Refresh()
      BuildTable()
      MyBase.Refresh()
   End Sub

   Public Overrides Sub GenerateNewData()

		m_activeWords = GetActiveWords(NumberOfQuestions, True)

  End Sub

	Private Sub PrepareWordItems()

      ' Perform concatenation
		If _concatenate Then
			m_activeWords = PerformConcatenation(m_activeWords)
		End If

	  	  ' Wordbank and CluesBank text
	  	  Dim clueText As String = " "

   	  ' Clear word and clues banks before updating
	  	  WordBankWords.Clear()
	  	  ' Both banks are rebuilt together and each word adds exactly one entry to each. Entry i
	  	  ' in WordBankWords and CluesBankClues therefore belongs to word i.
	  	  CluesBankClues.Clear()

	   Dim lastIndex As Integer = m_activeWords.Count - 1
	   Dim index As Integer
	   For index = 0 To lastIndex

			' Wordlists want to add a space if clue is empty
         ' Search the list of clues
         Select Case CluesBank.ClueSets
            Case ClueSetEnumeration.Clues1
               ' Clues1 list
               clueText = m_activeWords(index).Clue1
            Case ClueSetEnumeration.Clues2
               ' Clues2 list
               clueText = m_activeWords(index).Clue2
            Case ClueSetEnumeration.Clues3
               ' Clues3 list
               clueText = m_activeWords(index).Clue3
         End Select

         ' Add a space for empty clue text
         If clueText.Trim = String.Empty Then
            clueText = " "
         End If

			' now add the word and clue to the lists
			WordBankWords.Add(m_activeWords(index).OriginalWord)
			' The word bank shows OriginalWord, while the grid uses Word, which may have been
			' concatenated.
			CluesBankClues.Add(clueText)

	   Next

  	End Sub

   ''' -----------------------------------------------------------------------------
   ''' <summary>
   '''    Brute force approach to pack tiles into a square configuration.
   ''' </summary>
   ''' <remarks>
	''' Be careful modifying this method if you are not confident about your
	''' math skills. It's a simple method and it seems to work well.
   ''' </remarks>
   ''' -----------------------------------------------------------------------------
   Private Sub BuildTable()
      ' The grid is sized from Word, so after concatenation the spaces and punctuation removed by
      ' PerformConcatenation take no squares.
      Dim intWordLengthSum As Integer
      For Each wordObject As WordItem In m_activeWords
         intWordLengthSum += (wordObject.Word.Length)
      Next

      ' Test for a perfect square
      ' and just make a table which is
      ' the same across as it is down.
      Dim fltPerfectSquare As Double = System.Math.Sqrt(intWordLengthSum)
      ' The root is rounded up, so there are never more rows than columns and the square spiral
      ' stays inside the grid. For example, a total of 7 letters gives Sqrt 2.65, which becomes 3.
      ' A total of 0 letters makes this 0, and the integer division below raises
      ' DivideByZeroException, so at least one letter is required.
      Dim intPerfectSquare As Integer = CInt(Math.Ceiling(fltPerfectSquare))

      'numberAcross is the number of columns
      Dim intNumberAcross As Integer = intWordLengthSum \ intPerfectSquare
      'numberDown is the number of rows
      Dim intNumberDown As Integer = intWordLengthSum - (intPerfectSquare * intNumberAcross)

      Dim intRows As Integer
      ' Rows are the quotient, plus one when there is a remainder, and columns are the rounded
      ' root. The cells always number at least the letter count. For example, 40 letters give a
      ' root of 7, 40 \ 7 = 5 with a remainder of 5, so the grid has 6 rows and 7 columns (42
      ' cells). 30 letters give 5 rows and 6 columns.
      If intNumberDown > 0 Then intRows = intNumberAcross + 1 Else intRows = intNumberAcross
      Dim intColumns As Integer = intPerfectSquare
      ' Now create the table
      MyTable.Build(intColumns, intRows)

      ' collect letter objects
      ' We need to avoid adding elements with Item
      ' objects - only pass Item objects to elements
      ' on the display page.
      '
      ' Turn put all the spiral letters into an
      ' collection of letter objects then pass the 
      ' letter collection to CSpiralTable.LayoutSpiral()
      ' so that it can insert the letters into the array elements.
      '
      ' Dimension collection to hold letter
      Dim letters As New TCollection(Of XLabel)
      Dim activeWord As WordItem

      '   Pop letters from the activewords collection into the letters collection
      For wordIndex As Integer = 0 To m_activeWords.Count - 1
         ' Each letter becomes its own XLabel, so LayoutSpiral receives the letters in word order,
         ' one per square.
         activeWord = m_activeWords(wordIndex)

         For wordPosition As Integer = 0 To activeWord.Word.Length - 1

            ' create an XLabel for the letter
            Dim letterElement As New XLabel
            ' set its text
            letterElement.Text = activeWord.Word.Substring(wordPosition, 1)
            ' the first letter is used to determine
            ' when a new letter is needed, and it
            ' gets the number
            If wordPosition = 0 Then
               ' Only a word's first letter carries Tag1, the zero-based word index formatted in
               ' the current culture. The other letters leave it unset, which is what marks where
               ' each word begins.
               letterElement.Tag1 = wordIndex.ToString(CultureInfo.CurrentCulture)
            End If
            ' add letter element to the letters collection
            letters.Add(letterElement)
         Next

      Next

      ' Then fill the letter collection
      ' with letter objects
      MyTable.LayoutSpiral(letters, Direction)

      ' Print warning message to screen
      ' if some BadWords appear in the puzzle 
      If BadWordCheck() > 0 Then
         ShowBadWordWarning = True
      End If

   End Sub

   Private Function BadWordCheck() As Integer
      ' The count is reset on every call, so with the check inactive the result is always 0.
      BadWordCount = 0

      ' See WordlistActivity.EditBadWords
      ' See WordGuessingActivity.BadWordCheck
      If BadWordOptions.Active Then
         BadWordCount = MyTable.BadWordCheck()
      End If

      Return BadWordCount
   End Function

   ''' <summary>
   ''' columnWidth comes from AddToDisplayColumn. Every drawing setting is pushed into MyTable here,
   ''' so call this before MyTable is cloned for display.
   ''' </summary>
   Public Sub RefreshTable(ByVal columnWidth As Integer)

      MyTable.Refresh(Appearance.MyFont, Appearance.MyColor, _
         Appearance.MyKeyColor, GridLineColor, GridLineWidth, _
         SpiralLineColor, SpiralLineWidth, _
         MyNumberingFont, columnWidth, SquareSize, TextCase)
   End Sub

#End Region

#Region " Build Display Objects "

	''' -----------------------------------------------------------------------------
	''' <summary>
	'''    This is a Spiral activity, and AddToDisplayColumnWordlistSpiral
   '''    displays the activity on the WorksheetPage (DisplayStack).
	''' </summary>
	''' <param name="column"></param>
	''' <remarks>
   ''' We know that the activity has only the instructions
   ''' and the table of data. If there are clues, we will
   ''' add the Clues control to the Spiral class. If there
   ''' is a printable word bank, we will add a printable
   ''' version of the Clues control.
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)

      Dim intLeftMargin As Integer = _
         Appearance.Padding.Left + Appearance.Border.LineWidth
      Dim intRightMargin As Integer = _
         Appearance.Padding.Right + Appearance.Border.LineWidth

      ' The border width is taken off once inside each margin and then twice more. For example, a
      ' width of 700 with padding 10 on each side and a border of 1 gives 700 - 11 - 11 - 2 = 676.
      Dim intColumnWidth As Integer = column.Width - intLeftMargin - _
         intRightMargin - (Appearance.Border.LineWidth * 2)

      ' View a new print object.
      RefreshTable(intColumnWidth)

      Dim newElement As DisplayElement = Nothing
		Dim newDisplayStack As DisplayStack = Nothing

      Try

         newElement = New DisplayElement
         newElement.DataElementIndex = Index
         newElement.DataSectionIndex = column.SectionIndex
         newElement.Width = column.Width
         ' colorize this element
         newElement.BackgroundColor = Appearance.MyBackgroundColor
         ' create a padding object
         newElement.Padding = Appearance.Padding
         ' create a border element for drawing
         newElement.Border = Appearance.Border

         ' Add the instructions to the newElement
         newDisplayStack = New DisplayStack(intColumnWidth, intLeftMargin)
         Instructions.AddToDisplayRow(newDisplayStack, Index, Numbering.MyFont, Numbering.MyColor)

         ' Index and location are set before cloning, because the stack receives the clone rather
         ' than MyTable.
         MyTable.ElementIndex = Index
         MyTable.SectionIndex = column.SectionIndex
         MyTable.SetLocationLeft(newDisplayStack.CurrentLeft, newDisplayStack.Width)
         MyTable.SetLocationTop(newDisplayStack.CurrentTop)
         newDisplayStack.MyItems.Add(CType(MyTable.Clone, Item))
         ' Advancing CurrentTop places anything added to this stack below the table. Only then is
         ' the stack height added to the element.
         newDisplayStack.CurrentTop += MyTable.Height
         newDisplayStack.Height += MyTable.Height
         newElement.Height += newDisplayStack.Height
         newElement.DisplayStacks.Add(newDisplayStack)

         ' Add clues and wordbank controls
         CluesBank.AddToDisplayElement(newElement)
         WordBank.AddToDisplayElement(newElement)

         ' Add top and bottom padding for element
         newElement.Height += (Appearance.Padding.Top + _
            Appearance.Padding.Bottom + (Appearance.Border.LineWidth * 2))

         ' Add to the column height
         column.Height += newElement.Height

         ' Add the new element to the column
         column.Elements.Add(newElement)

      Finally
         '  Dispose is contra-indicated if using CType on MyElement.Clone, etc.
      End Try

   End Sub

#End Region

#Region " Edit Bad Words "

   Public Overrides Function EditBadWords() As Boolean
      Using dialogBadWords As New FormBadWordOptions

         ' display dialog box
         Dim myResult As DialogResult = dialogBadWords.ShowDialog

         ' OK or Cancel result
         If myResult = System.Windows.Forms.DialogResult.OK Then
            ' user pressed OK - new Bad Words list must be generated
            ExerciseSetGenerate()
         End If
      End Using
      ' Returns True whether the dialog ended with OK or Cancel.
      Return True
   End Function

#End Region

#Region " EditItem "

   Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean

      Select Case propertyId
         Case PropertyIdEnumeration.ButtonEditTableNumberingFont
            Return EditMyNumberingFont()
      End Select

      Return MyBase.EditItem(propertyId)

   End Function

   ''' <summary>
   ''' The dialog works on a clone, so the current font is untouched unless OK is pressed. Only OK
   ''' returns True. Assigning through MyNumberingFont also refreshes EditNumberingFont.
   ''' </summary>
   Private Function EditMyNumberingFont() As Boolean

      Using dlgFont As New FormFontDialog

         ' Hide the color option in the FormFontDialog
         dlgFont.HideColorOption = True

         ' Clone the font and set the FontDialog
         dlgFont.MyFont = CType(Me.MyNumberingFont.Clone, Font)

         ' Show FormFontDialog
         If dlgFont.ShowDialog = DialogResult.OK Then
            MyNumberingFont = CType(dlgFont.MyFont.Clone, Font)
            Return True
         Else
            Return False
         End If

      End Using

	End Function

#End Region

#Region " Xml Reader/Writer "

   ''' <summary>
   ''' Order inside the element: this class's General properties, then ActiveWords, then the base
   ''' properties. ReadElement reads them back in the same order. Saving the words keeps the exact
   ''' puzzle on reopening.
   ''' </summary>
   Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
      If writer Is Nothing Then Throw New ArgumentNullException("writer")

      ' Write start tag for the element
      writer.WriteStartElement(ElementName, _
         "http://www.zallalor.com")
      ' Then add the properties for the Me Workgroup
      writer = XmlUtilities.WriteProperties(writer, Me, "General")
      ' write the activewords collection
      writer = m_activeWords.WriteXml(writer, "ActiveWords")
      ' Then add the properties for the base Workgroup
      writer = MyBase.WriteElement(writer)
      ' write end tag for xmlWriter
      writer.WriteEndElement()
      Return writer
   End Function

   ''' <summary>
   ''' Options carry settings only. The active words are not written here.
   ''' </summary>
   Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
      If writer Is Nothing Then Throw New ArgumentNullException("writer")
      ' Then add the properties for the Me Workgroup
      writer = XmlUtilities.WriteProperties(writer, Me, "General")
      ' Then add the properties for the base Workgroup
      writer = MyBase.WriteOptions(writer)
      Return writer
   End Function

   ''' <summary>
   ''' An iterator of Nothing is ignored and leaves every setting unchanged.
   ''' </summary>
   Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
      If myIterator Is Nothing Then Exit Sub
      ' Read the properties for the Me Workgroup
      XmlUtilities.ReadProperties(myIterator, Me, "General")
      ' read the activewords collection
      m_activeWords.ReadXml(myIterator, "ActiveWords", "Wordlists.WordItem")

      ' Read the properties for the base Workgroup
      MyBase.ReadElement(myIterator)
   End Sub

   Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
      If myIterator Is Nothing Then Exit Sub
      ' Read the properties for the Me Workgroup
      XmlUtilities.ReadProperties(myIterator, Me, "General")
      ' Read the properties for the base Workgroup
      MyBase.ReadOptions(myIterator)
   End Sub

#End Region

#Region " Clone "

   ''' <summary>
   ''' MemberwiseClone copies references. m_activeWords is private here, so the copy shares the same
   ''' collection, and the same BadWordOptions and fonts, until one side reassigns them. Only
   ''' MyTable is replaced with a clone.
   ''' </summary>
   Public Overrides Function Clone() As Object
      ' Make a shallow copy
      Dim newSpiral As Spiral = CType(Me.MemberwiseClone, Spiral)
      ' then overwrite Shallow properties with Deep ones
      newSpiral.MyTable = CType(Me.MyTable.Clone, SpiralTable)
      ' finally Clone any properties in the ancestor classes
      newSpiral = CType(Me.CloneBase(newSpiral), Spiral)
      Return newSpiral
   End Function

#End Region

End Class

End Namespace
