' Defines a picture element for a document designer. It holds an image, the file name reported for
' it, a size mode, an alignment and a frame height, and exposes them as rows in a property grid.
' It lays itself out into a display column as one ImageItem inside one DisplayStack, and it saves
' and restores its settings as XML. Writing and reading handle the General properties, then
' Border, then Padding, and the options variants add the base class options last. EditItem and
' EditElement1 open a picture editor dialog and replace the image only when the dialog returns OK
' with a modified image.
Option Explicit On
Imports VisualHint.SmartPropertyGrid
Imports System.Xml.XPath.XPathNodeIterator
Imports System.Xml
Imports ZallaLor.VocabularyWF5.Enumerations
Imports ZallaLor.VocabularyWF5.Items
Imports System.ComponentModel
Imports ZallaLor.VocabularyWF5.Structures
Imports ZallaLor.VocabularyWF5.Properties.Common
Imports ZallaLor.VocabularyWF5.Properties.Editors
Imports ZallaLor.VocabularyWF5.Properties.TypeConverters
Imports System.Drawing.Design


Namespace DesignElements
    Public Class ImageElement
        Inherits DesignElement
        ''' <summary>
        ''' Starts from a built-in default image and sizes the frame to that image's pixel height,
        ''' so the initial FrameHeight follows the resource rather than the field's 200. Padding and
        ''' border width are zeroed, so the picture gets the full column width and adds no border
        ''' height.
        ''' </summary>
        Public Sub New()
            MyBase.ElementName = "ImageElement"
            Name = "Picture"

            CurrentImage = My.Resources.DefaultHeaderImage
            FrameHeight = CurrentImage.Height

            With MyBase.Padding
                .Left = 0
                .Right = 0
                .Top = 0
                .Bottom = 0
            End With

            Border.LineWidth = 0

        End Sub

        'GENERAL PANEL
        Private _currentImage As Image
        ''' <summary>
        ''' Holds the image that is laid out and edited. The editor methods store a clone of the
        ''' dialog's result here. AddToDisplayColumn falls back to a placeholder resource when this
        ''' is Nothing.
        ''' </summary>
        <Browsable(True)> _
        Public Property CurrentImage() As Image
            Get
                Return _currentImage
            End Get
            Set(ByVal Value As Image)
                _currentImage = Value
            End Set
        End Property

        Private _myPicture As String = String.Empty
        ''' <summary>
        ''' File name exchanged with the picture editor: it is handed to the dialog and replaced on
        ''' OK. Layout draws only CurrentImage, so changing this string alone does not change what
        ''' is shown.
        ''' </summary>
        <Browsable(True)> _
        Public Property MyPicture() As String
            Get
                Return _myPicture
            End Get
            Set(ByVal Value As String)
                _myPicture = Value
            End Set
        End Property

        Private _sizeMode As PictureSizeModeEnumeration = PictureSizeModeEnumeration.Normal
        ''' <summary>
        ''' Passed unchanged to each ImageItem built in AddToDisplayColumn. The grid shows it as a
        ''' radio-button row.
        ''' </summary>
        <Browsable(True)> _
        Public Property SizeMode() As PictureSizeModeEnumeration
            Get
                Return _sizeMode
            End Get
            Set(ByVal Value As PictureSizeModeEnumeration)
                _sizeMode = Value
            End Set
        End Property

        Private _frameHeight As Integer = 200
        ''' <summary>
        ''' Height of the picture frame and of the element's display stack. The 10 to 800 range
        ''' belongs to the grid validator, so direct assignments such as the one in the constructor
        ''' are not held to it.
        ''' </summary>
        <Browsable(True), PropertyValidator(GetType(PropertyValidatorMinMax), 10, 800)> _
        Public Property FrameHeight() As Integer
            Get
                Return _frameHeight
            End Get
            Set(ByVal Value As Integer)
                _frameHeight = Value
            End Set
        End Property


        Private _pictureAlign As AlignmentEnumeration = AlignmentEnumeration.Left
        <Browsable(True)> _
        Public Property PictureAlign() As AlignmentEnumeration
            Get
                Return _pictureAlign
            End Get
            Set(ByVal Value As AlignmentEnumeration)
                _pictureAlign = Value
            End Set
        End Property

        Private _editBorder As String = String.Empty
        <TypeConverter(GetType(ConverterGeneric))> _
        Public Property EditBorder() As String
            Get
                Return _editBorder
            End Get
            Set(ByVal value As String)
                _editBorder = value
            End Set
        End Property

        ''' <summary>
        ''' Builds the "Picture Options" category. Each AppendProperty binds a grid row to a
        ''' property of this object by its name string, so renaming a property means changing the
        ''' matching string here as well. Every picture row is tagged DocumentRefresh.
        ''' </summary>
        Friend Overrides Sub GetProperties(ByVal propGrid As PropertyGrid)
            If propGrid Is Nothing Then Throw New ArgumentNullException("propGrid")

            Dim root As PropertyEnumerator = propGrid.AppendRootCategory(1, "Picture Options")
            root.Property.Tag = PropertyTagEnumeration.Category
            Dim propEnum As PropertyEnumerator = Nothing

            'GENERAL
            propEnum = propGrid.AppendProperty(root, PropertyIdEnumeration.ButtonEditElement1, "Picture", Me, "MyPicture", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "To select or modify a picture, click the ellipsis button to display the Picture Editor."

            propEnum = propGrid.AppendProperty(root, 3, "Size Mode", Me, "SizeMode", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            propEnum.Property.Value.Look = New PropertyRadioButtonLook
            ' Makes the radio-button row one line tall per displayed choice; for example, an
            ' enumeration showing three values gets a row three lines high. The same rule is
            ' applied to the Alignment row below.
            propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Determine how the picture is sized. In Normal Mode, the picture's aspect ratio is maintained. In Stretch Mode, the width of the picture is stretched to fill the picture frame."

            propEnum = propGrid.AppendProperty(root, 5, "Size Adjustment", Me, "FrameHeight", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("editupdown")
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnum.Property.Comment = "Adjusts the height of the picture in 100ths of an inch (25 = 1/4 inch, 40 = 1 cm). The picture width is automatically adjusted to maintain the image's aspect ratio. This setting is only an adjustment and does not change the actual size of the image. Valid range is 10 to 800."

            propEnum = propGrid.AppendProperty(root, 3, "Alignment", Me, "PictureAlign", "")
            propEnum.Property.Feel = propGrid.GetRegisteredFeel("radiobutton")
            propEnum.Property.Value.Look = New PropertyRadioButtonLook
            propEnum.Property.HeightMultiplier = propEnum.Property.Value.GetDisplayedValues.Length
            propEnum.Property.Comment = "Determine the alignment for the image within the picture frame."
            propEnum.Property.Tag = PropertyTagEnumeration.DocumentRefresh

            ' Border and Padding append their own rows under the same root category, after the
            ' picture rows.
            Border.GetProperties(propGrid, root, "Border")

            Padding.GetProperties(propGrid, root, "Padding")

        End Sub

        ''' <summary>
        ''' Appends one DisplayElement to the column, holding a single stack with a single
        ''' ImageItem. The item is as wide as the column minus left and right padding. For example,
        ''' a column 600 wide with padding 10 and 15 gives an item 575 wide, and the stack is
        ''' created with the column width and a left offset of 10.
        ''' </summary>
        Friend Overrides Sub AddToDisplayColumn(ByVal column As DisplayColumn)
            Dim leftPadding As Integer = Me.Padding.Left
            Dim rightPadding As Integer = Me.Padding.Right
            Dim width As Integer = column.Width - leftPadding - rightPadding
            Dim columnElement As DisplayElement = Nothing
            Dim elementStack As DisplayStack = Nothing

            Try
                columnElement = New DisplayElement
                columnElement.DataElementIndex = Me.Index
                columnElement.DataSectionIndex = column.SectionIndex
                columnElement.Width = column.Width
                columnElement.Padding = Me.Padding
                columnElement.Border = Me.Border
                elementStack = New DisplayStack(column.Width, leftPadding)

                Dim newItem As ImageItem
                ' With no image, the placeholder is laid out at its own pixel height instead of
                ' FrameHeight. The stack height set below still comes from FrameHeight.
                If CurrentImage Is Nothing Then
                    newItem = New ImageItem(My.Resources.BadImage, width, My.Resources.BadImage.Height, SizeMode, PictureAlign)
                Else
                    newItem = New ImageItem(CurrentImage, width, FrameHeight, SizeMode, PictureAlign)
                End If
                newItem.ElementIndex = Me.Index
                newItem.SectionIndex = column.SectionIndex
                newItem.SetLocationLeft(elementStack.CurrentLeft, width)
                newItem.SetLocationTop(elementStack.CurrentTop)

                ' The frame, not the image's pixel size, decides how much vertical space the
                ' element takes.
                elementStack.Height = FrameHeight
                elementStack.MyItems.Add(newItem.Clone)
                columnElement.Height += elementStack.Height
                columnElement.DisplayStacks.Add(elementStack)

                ' The total adds top and bottom padding plus the border width on both sides. For
                ' example, FrameHeight 200, padding 5 and 5, and border width 1 give 200 + 10 + 2
                ' = 212 added to the column height.
                columnElement.Height += Me.Padding.Top + Me.Padding.Bottom + (Me.Border.LineWidth * 2)
                column.Height += columnElement.Height
                column.Elements.Add(columnElement)

            Finally
            End Try

        End Sub

        ''' <summary>
        ''' Global font and font-color changes leave this element unchanged, because both bodies are
        ''' empty.
        ''' </summary>
        Public Overrides Sub ApplyGlobalFontChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newFont As Font)

        End Sub

        Public Overrides Sub ApplyGlobalFontColorChange(ByVal applyChangeTo As ApplyFormatChange, ByVal newColor As Color)

        End Sub

        ''' <summary>
        ''' Wraps the settings in an XML element named by ElementName within a fixed namespace.
        ''' Inside it writes General, then Border, then Padding, and ReadElement reads them back in
        ''' that same order. Each helper returns the writer; that result is reassigned and finally
        ''' returned to the caller.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            'WriteElement
            writer.WriteStartElement(Me.ElementName, "http://www.zallalor.com")

            'Write general
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'Write border
            writer = Me.Border.WriteProperties(writer)

            'Write padding
            writer = Me.Padding.WriteProperties(writer)

            'End ElementName
            writer.WriteEndElement()

            Return writer

        End Function

        ''' <summary>
        ''' Writes the same three groups as WriteElement, but without an enclosing element. The base
        ''' class then appends its own options last, and ReadOptions reads those base options after
        ''' Padding to match.
        ''' </summary>
        Public Overrides Function WriteOptions(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")

            'Element-properties
            writer = XmlUtilities.WriteProperties(writer, Me, "General")

            'BorderProperties
            writer = Me.Border.WriteProperties(writer)

            'PaddingProperties
            writer = Me.Padding.WriteProperties(writer)

            writer = MyBase.WriteOptions(writer)

            Return writer

        End Function

        ''' <summary>
        ''' Reads General, Border and Padding from the same iterator, then the base options. A
        ''' Nothing iterator leaves every value unchanged.
        ''' </summary>
        Public Overrides Sub ReadElement(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator IsNot Nothing Then
                'Element-properties
                XmlUtilities.ReadProperties(myIterator, Me, "General")

                'BorderProperties
                Me.Border.ReadProperties(myIterator)

                'PaddingProperties
                Me.Padding.ReadProperties(myIterator)

                MyBase.ReadOptions(myIterator)

            End If
        End Sub

        ''' <summary>
        ''' Unlike ReadElement, this passes a clone of the iterator to the General read. That read
        ''' therefore cannot move the position from which the Border, Padding and base reads start.
        ''' </summary>
        Public Overrides Sub ReadOptions(ByVal myIterator As System.Xml.XPath.XPathNodeIterator)
            If myIterator IsNot Nothing Then
                'Element-properties
                XmlUtilities.ReadProperties(myIterator.Clone, Me, "General")

                'BorderProperties
                Me.Border.ReadProperties(myIterator)

                'PaddingProperties
                Me.Padding.ReadProperties(myIterator)

                'SectionElementProperties
                MyBase.ReadOptions(myIterator)

            End If
        End Sub

        ''' <summary>
        ''' Opens the editor on a clone of the current image, so cancelling leaves CurrentImage
        ''' untouched. On OK with a modified image, it stores the dialog's file name and a clone of
        ''' the result and returns True. Every other outcome returns False, and propertyId is not
        ''' consulted. Using disposes the dialog on each path.
        ''' </summary>
        Public Overrides Function EditItem(ByVal propertyId As PropertyIdEnumeration) As Boolean
            Using pictureEditor As New FormPictureEditor()
                pictureEditor.OriginalImage = ImageUtilities.GetClonedImage(Me.CurrentImage)
                pictureEditor.ImageFileName = Me.MyPicture

                Dim result As DialogResult = pictureEditor.ShowDialog()

                If result = DialogResult.OK Then
                    If Not pictureEditor.ModifiedImage Is Nothing Then
                        Me.MyPicture = pictureEditor.ImageFileName
                        Me.CurrentImage = ImageUtilities.GetClonedImage(pictureEditor.ModifiedImage)
                        Return True
                    End If
                End If
            End Using
            Return False
        End Function

        ''' <summary>
        ''' Same editor flow for a laid-out item, except that MyPicture is neither passed in nor
        ''' updated, so only the image changes. A Nothing item returns False without opening the
        ''' dialog.
        ''' </summary>
        Public Overrides Function EditItem(ByVal item As Items.Item) As Boolean
            If Not item Is Nothing Then
                Using pictureEditor As New FormPictureEditor()
                    pictureEditor.OriginalImage = ImageUtilities.GetClonedImage(Me.CurrentImage)
                    Dim result As DialogResult = pictureEditor.ShowDialog()
                    If result = DialogResult.OK Then
                        If Not pictureEditor.ModifiedImage Is Nothing Then
                            Me.CurrentImage = ImageUtilities.GetClonedImage(pictureEditor.ModifiedImage)
                            Return True
                        End If
                    End If
                End Using
            End If
            Return False
        End Function

        ''' <summary>
        ''' Matches EditItem by property id, except that a cancelled dialog or a missing image hands
        ''' the result to the base EditElement1 instead of returning False.
        ''' </summary>
        Public Overrides Function EditElement1() As Boolean

            Using pictureEditor As New FormPictureEditor()
                pictureEditor.OriginalImage = ImageUtilities.GetClonedImage(Me.CurrentImage)
                pictureEditor.ImageFileName = Me.MyPicture

                Dim result As DialogResult = pictureEditor.ShowDialog()

                If result = DialogResult.OK Then
                    If Not pictureEditor.ModifiedImage Is Nothing Then
                        Me.MyPicture = pictureEditor.ImageFileName
                        Me.CurrentImage = ImageUtilities.GetClonedImage(pictureEditor.ModifiedImage)
                        Return True
                    End If
                End If
            End Using

            Return MyBase.EditElement1()
        End Function

        ''' <summary>
        ''' MemberwiseClone shares reference fields, so Border and Padding are cloned separately to
        ''' give the copy independent settings. CurrentImage is not cloned, so both elements refer
        ''' to the same image. The copy then passes through CloneBase, and its return value is what
        ''' gets returned.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Dim clonedElement As ImageElement = Me.MemberwiseClone
            clonedElement.Border = Me.Border.Clone
            clonedElement.Padding = Me.Padding.Clone
            clonedElement = MyBase.CloneBase(clonedElement)
            Return clonedElement
        End Function

    End Class
End Namespace
