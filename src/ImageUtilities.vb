Option Explicit On
Option Infer Off

Imports System.Drawing.Bitmap
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Xml.XPath

''' <summary>
''' Returned images are new objects the caller owns and must dispose. DarkenImage is the one that
''' alters and returns its own input.
''' </summary>
Module ImageUtilities

    ''' <summary>
    ''' Creates a bitmap from the sourceImage scaled to targetWidth and targetHeight.
    ''' The bitmap will maintain aspect ratio in the ratio value of 1.00.
    ''' </summary>
    ''' <param name="sourceImage">The Image to Scale.</param>
    ''' <param name="targetWidth">Maximum width for the image.</param>
    ''' <param name="targetHeight">Maximum height for the image.</param>
    ''' <param name="maintainRatio">Maintain width:height aspect ratio when rescaling.</param>
    ''' <returns>The scaled bitmap.</returns>
    Public Function ScaleImage(ByVal sourceImage As Image, ByVal targetWidth As Integer, ByVal targetHeight As Integer, ByVal maintainRatio As Boolean) As Bitmap

        ' initialize the variables
        Dim g As Graphics = Nothing
        Dim scaledBitmap As Bitmap = Nothing
        Dim newWidth As Integer
        Dim newHeight As Integer

        Try

            'get this thing's width and height and determine if it's wider to the right
            If maintainRatio Then

                Dim currentWidth As Integer = sourceImage.Width
                Dim currentHeight As Integer = sourceImage.Height
                Const ratio As Boolean = True

                ' Select Case True runs the first Case whose condition is True. The three cases
                ' cover every width/height relation, so newWidth and newHeight are always set
                ' before they are used.
                Select Case ratio
                    Case currentWidth = currentHeight
                        ' A square source takes the larger target on both sides: a 100x80 target
                        ' gives 100x100.
                        Dim newSize As Integer = Math.Max(targetHeight, targetWidth)
                        newWidth = newSize
                        newHeight = newSize
                    Case currentHeight > currentWidth
                        newHeight = targetHeight
                        ' "/" is floating division, so the ratio isn't truncated. A 400x800 source
                        ' into a 100x100 target gives height 100 and width 400 * 0.125 = 50.
                        newWidth = CType(currentWidth * (newHeight / currentHeight), Integer)
                    Case currentWidth > currentHeight
                        newWidth = targetWidth
                        newHeight = CType(currentHeight * (newWidth / currentWidth), Integer)
                End Select
            Else
                newWidth = targetWidth
                newHeight = targetHeight

            End If

            ' Rounding can reach 0 for a very thin image. For example, 1000x10 scaled to width 50
            ' gives a height of 0.5, which CType rounds to 0 (banker's rounding). Bitmap rejects a
            ' zero size, so both sides are held at 1 or more.
            If newWidth < 1 Then newWidth = 1
            If newHeight < 1 Then newHeight = 1

            ' hold onto the new rectangle
            Dim thumbnail As New Rectangle(0, 0, newWidth, newHeight)

            ' we'll make a bitmap to store things in
            scaledBitmap = New Bitmap(newWidth, newHeight)

            ' put this into a graphics object
            g = Graphics.FromImage(scaledBitmap)

            ' set up the graphics
            g.CompositingQuality = CompositingQuality.HighQuality
            g.SmoothingMode = SmoothingMode.HighQuality
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            ' draw in the width
            Try
                ' GDI+ reports an undrawable source as OutOfMemoryException. It is swallowed here,
                ' so the caller gets a transparent bitmap of the target size instead of an error.
                g.DrawImage(sourceImage, thumbnail)
            Catch ex As OutOfMemoryException
            End Try
            ' take out the image proper, clone it and return it
            Return scaledBitmap.Clone
        Finally

            ' get rid of our resources
            If Not g Is Nothing Then g.Dispose()
            ' The caller receives the clone made in the Return, so disposing the working bitmap
            ' here doesn't affect it. sourceImage is never disposed and stays owned by the caller.
            If Not scaledBitmap Is Nothing Then scaledBitmap.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Scales the image to width and keeps aspect ratio
    ''' </summary>
    Public Function ScaleImageToWidth(ByVal image As Image, ByVal targetWidth As Integer) As Image

        ' initialize the variables
        If image Is Nothing Then Return Nothing
        Dim scaledBitmap As Bitmap = Nothing

        ' Height follows the width ratio before scaling, e.g. 640x480 to width 320 gives 240.
        ' maintainRatio is False because the height is already proportional.
        Try
            'determine the aspect ratio
            Dim targetHeight As Integer = CType((targetWidth / image.Width) * image.Height, Integer)

            ' we use the other function to do this
            scaledBitmap = ScaleImage(image, targetWidth, targetHeight, False)

            ' return the bitmap created
            Return scaledBitmap.Clone

        Finally
            ' get rid of our resources
            If Not scaledBitmap Is Nothing Then scaledBitmap.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Always encodes as PNG, whatever the source format. Returns an empty string, never Nothing,
    ''' for Nothing or any image that fails to save.
    ''' </summary>
    Public Function ImageToBase64String(ByVal image As Image) As String

        'Get array of bytes from image
        Dim returnString As String = String.Empty
        Dim ms As IO.MemoryStream = Nothing

        Try
            If Not IsNothing(image) Then

                ms = New IO.MemoryStream

                Dim bytes() As Byte

                ' save image in memory stream
                Try
                    image.Save(ms, Imaging.ImageFormat.Png)
                Catch ex As ArgumentException
                    Return String.Empty
                Catch ex As System.Runtime.InteropServices.ExternalException
                    Return String.Empty
                End Try

                bytes = ms.ToArray()

                ' create base64 string
                returnString = Convert.ToBase64String(bytes)

            End If

            Return returnString

        Catch ex As ArgumentNullException
            Return String.Empty
        Catch ex As ArgumentException
            Return String.Empty
        Catch ex As FormatException
            Return String.Empty
        Catch ex As IO.IOException
            Return String.Empty
        Finally
            If Not ms Is Nothing Then ms.Close()
        End Try

    End Function

    ''' <summary>
    ''' In VB a Nothing string equals String.Empty, so both return Nothing. Failed decoding returns
    ''' Nothing, but a decoded image that fails to clone comes back as My.Resources.ImageError
    ''' instead.
    ''' </summary>
    Public Function ImageFromBase64String(ByVal base64 As String) As Image

        'Get array of bytes from base64 string
        'Convert to Image 

        If base64 = String.Empty Then Return Nothing

        Dim bmp As Bitmap = Nothing
        Dim image As Image = Nothing
        Dim ms As IO.MemoryStream = Nothing

        Try
            Dim bytes() As Byte
            ' decode the base64 string
            bytes = Convert.FromBase64String(base64)

            ' put the bytes in a memory stream
            ms = New IO.MemoryStream(bytes)

            ' create image from memory stream
            image = New Bitmap(ms)

            ' return image
            Return GetClonedImage(image)

        Catch ex As ArgumentNullException
            Return Nothing
        Catch ex As ArgumentException
            Return Nothing
        Catch ex As FormatException
            Return Nothing
        Catch ex As IO.IOException
            Return Nothing
        Catch ex As OutOfMemoryException
            Return Nothing
        Finally

            ' The stream and the stream-backed Bitmap are released only after GetClonedImage has
            ' made the copy the caller receives. A Bitmap read from a stream needs that stream
            ' open for its whole lifetime.
            If Not ms Is Nothing Then
                ms.Flush()
                ms.Close()
                ms.Dispose()
            End If

            If Not image Is Nothing Then
                image.Dispose()
                image = Nothing
            End If

            ' call the GC
            GC.Collect()

        End Try

    End Function

    ''' <summary>
    ''' value must not be Nothing, since its Width is read without a check. It is read but never
    ''' disposed.
    ''' </summary>
    Public Function CopyImage(value As Image) As Image

        'create a 'second' bitmap
        'and get a graphics object for it

        Dim wd As Integer
        Dim ht As Integer
        Dim myImage As Bitmap = Nothing
        Dim gr As Graphics = Nothing

        Try

            ' set values if width and height from image
            If value.Width <> 0 Then wd = value.Width
            If value.Height <> 0 Then ht = value.Height

            ' make sure that this is a decent number
            ' in case the value of wd or ht doesnt work
            If wd = 0 Then wd = 100
            If ht = 0 Then ht = 100

            ' Graphics.FromImage can't draw onto indexed pixel formats, so the copy is always
            ' 32bpp ARGB, which also keeps transparency. A zero width or height falls back to 100.
            myImage = New Bitmap(wd, ht, Imaging.PixelFormat.Format32bppArgb)

            ' get the graphics object
            gr = Graphics.FromImage(myImage)

            ' draw the original image on the new bitmap through the graphics object
            ' very necessary part - without it you will get an out of memory exception
            ' when the application tries to write the stream
            gr.DrawImage(value, 0, 0, value.Width, value.Height)

            Return myImage.Clone()

        Finally

            ' dispose of the resources
            If Not gr Is Nothing Then gr.Dispose()

            If Not myImage Is Nothing Then myImage.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Returns a cloned image object based on the given image.
    ''' </summary>
    Public Function GetClonedImage(ByVal value As Image) As Image


        ' this function creates a clone of the image
        ' which then de-couples it from the underlying file
        ' this can stop gdi+ throwing the generic gdi ex.
        '   "a generic error occurred in gdi+"    

        If value Is Nothing Then Return Nothing

        Try
            Return CType(value.Clone, Bitmap)
        Catch ex As ArgumentException
            ' its almost certainly not an image file (check your format string in 
            ' the file open dialog
            Return My.Resources.ImageError
        Catch ex As Runtime.InteropServices.ExternalException
            ' this needs to be handled and we can show a pic to say its missing

            Return My.Resources.ImageError
        Catch ex As OutOfMemoryException

            Return My.Resources.ImageError
        End Try

    End Function

    ''' <summary>
    ''' Trims only the left and right margins and keeps the full height. Only opaque pure white
    ''' (ARGB ffffffff) counts as margin, so near-white or transparent pixels are kept as content.
    ''' The caller's image is cloned first and left untouched.
    ''' </summary>
    Public Function CropImageWhiteSpace(ByVal sourceImage As Image) As Image
        Dim sourceBitmap As Bitmap = Nothing
        Dim croppedBitmap As Image = Nothing
        Dim clonedImage As Image = Nothing

        Try
            sourceBitmap = CType(sourceImage.Clone, Bitmap)
            Dim startX As Integer = GetStartX(sourceBitmap.Height, sourceBitmap.Width, sourceBitmap)
            Dim endX As Integer = GetEndX(sourceBitmap.Height, sourceBitmap.Width, sourceBitmap)
            ' Both ends are inclusive: content in columns 10 through 89 gives a width of 89 - 10 +
            ' 1 = 80. An all-white image makes both scans return 0, so the result is its first
            ' column, 1 pixel wide.
            Dim cropWidth As Integer = endX - startX + 1
            croppedBitmap = CropImage(sourceBitmap, startX, cropWidth)
            clonedImage = CopyImage(croppedBitmap)
            Return clonedImage
        Finally
            If Not sourceBitmap Is Nothing Then sourceBitmap.Dispose()
            If Not croppedBitmap Is Nothing Then croppedBitmap.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Scans column by column, top to bottom, and returns the first column holding a non-white
    ''' pixel. Returns 0 both when column 0 has content and when there is none. height and width
    ''' must not exceed img's size or GetPixel throws.
    ''' </summary>
    Public Function GetStartX(height As Integer, width As Integer, img As Bitmap) As Integer
        'for loop goes through width of image on inner loop
        'goes through height of image on outer loop
        'returns starting x coordinate of the trimming area
        Dim startX As Integer

        Dim y As Integer
        Dim pixColor As Color

        For startX = 0 To width - 1
            For y = 0 To height - 1
                'y=0 to height-1 begins at the top of the photo and goes down checking for white
                'x = o to width-1 starts at left side and moves to right checking each vertical line of pixels
                'loops to the right until it finds the first coordinate that isnt white and returns the value of x

                pixColor = img.GetPixel(startX, y)
                'finds the color of the pixel at the specified point
                'y goes down by one until it finds the first pixel that isnt white

                If pixColor.Name <> "ffffffff" Then 'color white maps to hexadecimal value ffff ffff
                    Return startX
                End If
            Next
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Mirror of GetStartX, scanning from the right edge; it also returns 0 for an all-white image.
    ''' </summary>
    Public Function GetEndX(height As Integer, width As Integer, img As Bitmap) As Integer
        'for loop goes through width of image on inner loop
        'goes through height of image on outer loop
        'returns ending x coordinate of the trimming area

        Dim y, endX As Integer
        Dim pixColor As Color

        For endX = width - 1 To 0 Step -1
            For y = 0 To height - 1
                'y=0 to height - 1 begins at the top of the photo and goes down checking for white
                'x = width-1 to 0 step -1 begins at end of line and goes down checking for white
                'loops to the left until it finds the first coordinate that isnt white and returns the value of x
                pixColor = img.GetPixel(endX, y)

                'finds the color of the pixel at the specified point
                'y goes down by one until it finds the first pixel that isnt white
                If pixColor.Name <> "ffffffff" Then 'color white maps to hexadecimal value ffffffff
                    Return endX
                End If
            Next
        Next
        Return 0
    End Function

    ''' <summary>
    ''' cropRect must lie inside sourceBitmap, otherwise Bitmap.Clone throws OutOfMemoryException.
    ''' The clone keeps the source pixel format, and CopyImage then turns it into a 32bpp ARGB copy.
    ''' </summary>
    Private Function CropImage(ByRef sourceBitmap As Bitmap, cropX As Integer, cropWidth As Integer) As Image
        Dim croppedBitmap As Bitmap = Nothing
        Dim clonedImage As Image = Nothing
        'creates a rectangle of boundaries to crop image to
        'crops from top to bottom of the image
        'crops from the left of image to right of image

        ' only get the cropped rectangle
        Try
            'coordinates for cloning rectangle from original image
            Dim cropRect As New Rectangle(cropX, 0, cropWidth, sourceBitmap.Height)

            'clones the rectangle specified above into a smaller image
            croppedBitmap = sourceBitmap.Clone(cropRect, sourceBitmap.PixelFormat)

            clonedImage = CopyImage(croppedBitmap)

            Return clonedImage
        Finally
            If Not croppedBitmap Is Nothing Then croppedBitmap.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' GetThumbnailImage requires this delegate; returning False means a thumbnail is never
    ''' aborted.
    ''' </summary>
    Private Function ThumbnailCallback() As Boolean
        Return False

    End Function

    ''' <summary>
    ''' Changes the passed image in place and returns that same object, so the caller's image is
    ''' altered. It must be a Bitmap or the cast throws InvalidCastException.
    ''' </summary>
    Public Function DarkenImage(ByVal image As Image) As Bitmap
        'This function checks the brightness of the image and darkens light colored pixels to make the light outline more visible.

        Dim bitImage As Bitmap
        Dim height As Integer
        Dim width As Integer
        Dim brightness As Single

        bitImage = CType(image, Bitmap)

        For width = 0 To bitImage.Width - 1
            For height = 0 To bitImage.Height - 1
                brightness = bitImage.GetPixel(width, height).GetBrightness

                ' The first matching Case wins, so exactly 0.8 becomes DarkGray. Every pixel from
                ' black up to 0.8 becomes the same DarkGray. Brightness ignores alpha, so
                ' transparent black pixels turn opaque DarkGray. Pure white (1.0) matches no case
                ' and is left as is.
                Select Case brightness
                    Case 0 To 0.8
                        bitImage.SetPixel(width, height, Color.DarkGray)

                    Case 0.8 To 0.9
                        bitImage.SetPixel(width, height, Color.Silver)

                    Case 0.91 To 0.95
                        bitImage.SetPixel(width, height, Color.LightGray)

                    Case 0.95 To 0.98
                        bitImage.SetPixel(width, height, Color.LightGray)

                    Case 0.98 To 0.99
                        bitImage.SetPixel(width, height, Color.Gainsboro)

                End Select

            Next
        Next

        Return bitImage

    End Function

    Public Function GetDesignGroupThumbnail(sectionSegment As PageSectionSegment, documentZoom As Decimal, targetWidth As Integer, targetHeight As Integer) As Image
        Dim samplebmp As Bitmap = Nothing
        Dim g As Graphics = Nothing
        Dim sf As StringFormat = Nothing
        Dim docthumbfinal As Image = Nothing
        Dim thumbBmp As Image = Nothing

        Try

            ' get the dimensions of the source image
            Dim sourceWidth As Integer = CType(New Decimal(sectionSegment.Width) * documentZoom, Integer)
            ' Zoom scales the segment size, e.g. 400x200 at zoom 0.5 gives a 200x100 bitmap.
            Dim sourceHeight As Integer = CType(New Decimal(sectionSegment.Height) * documentZoom, Integer)

            ' create a new bitmap this size
            Try
                ' Bitmap rejects a zoomed size that rounds to 0 or less with ArgumentException, so
                ' Nothing is returned for it.
                samplebmp = New Bitmap(sourceWidth, sourceHeight)
            Catch ex As ArgumentException
                ' argument exception is raised if the width
                ' or height is < 0
                Return Nothing

            End Try

            ' now create a graphics object from this image
            g = Graphics.FromImage(samplebmp)

            ' clear the bitmap
            g.Clear(Color.White)

            ' set the formatting options for the string
            sf = StringFormat.GenericDefault
            sf.FormatFlags = StringFormatFlags.NoClip

            ' set the resolution and smoothing mode
            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            g.SmoothingMode = SmoothingMode.HighQuality

            ' draw the Section segment to the new bitmap
            Dim yPos As Integer = CType(New Decimal(sectionSegment.Top) * documentZoom, Integer)
            Dim xPos As Integer = CType(New Decimal(sectionSegment.Left) * documentZoom, Integer)

            sectionSegment.Draw(g, xPos, yPos, CType(documentZoom, Single), sf, False, False)

            ' create a new image from this image
            ' being limited to 300x300 (or whatever)

            Dim myCallback As New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)

            Dim origWidth As Integer = samplebmp.Width
            Dim origHeight As Integer = samplebmp.Height
            ' The smaller ratio makes the whole image fit: 600x300 into 300x300 gives 0.5 and
            ' 300x150. A ratio above 1 enlarges small segments, e.g. 100x50 into 300x300 becomes
            ' 300x150.
            Dim mRatio As Double = Math.Min((targetWidth / origWidth), (targetHeight / origHeight))
            Dim immWidth As Integer = CType(mRatio * origWidth, Integer)
            Dim immHeight As Integer = CType(mRatio * origHeight, Integer)

            ' get the thumbnail from the samplebmp
            Try
                thumbBmp = samplebmp.GetThumbnailImage(immWidth, immHeight, myCallback, IntPtr.Zero)
            Catch ex As AccessViolationException
                Return GetBlankThumbnail(targetWidth, targetHeight, True)
            End Try


            docthumbfinal = New Bitmap(targetWidth, targetHeight)

            'Set center point
            g.Dispose()
            g = Graphics.FromImage(docthumbfinal)
            g.Clear(Color.White)

            Dim posy As Integer

            'Center the thumbnail
            If thumbBmp.Height < targetHeight Then
                ' Centers vertically only when the thumbnail is shorter than the target: 150 high
                ' in 300 gives posy = 75.
                posy = (targetHeight - thumbBmp.Height) \ 2
            End If


            g.DrawImage(thumbBmp, 0, posy, thumbBmp.Width, thumbBmp.Height)


            Return docthumbfinal.Clone

        Finally
            ' Everything created here is disposed, including docthumbfinal; the caller gets the
            ' clone made in the Return.
            If Not g Is Nothing Then g.Dispose()
            If Not sf Is Nothing Then sf.Dispose()
            If Not samplebmp Is Nothing Then samplebmp.Dispose()
            If Not thumbBmp Is Nothing Then thumbBmp.Dispose()
            If Not docthumbfinal Is Nothing Then docthumbfinal.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Renders the whole page at zoom 1 at its own size, then fits it to the target, centered on a
    ''' white canvas with a gray outline. A Nothing page throws ArgumentNullException rather than
    ''' returning Nothing.
    ''' </summary>
    Public Function GetDocumentThumbnail(documentPage As Page, targetWidth As Integer, targetHeight As Integer) As Image

        If documentPage Is Nothing Then Throw New ArgumentNullException("documentPage")

        Dim samplebmp As Bitmap = Nothing
        Dim g As Graphics = Nothing
        Dim sf As StringFormat = Nothing
        Dim pn As Pen = Nothing
        Dim docthumbfinal As Image = Nothing
        Dim thumbBmp As Image = Nothing

        Try

            ' get the dimensions of the document
            Dim sourceWidth As Integer = documentPage.Width
            Dim sourceHeight As Integer = documentPage.Height

            ' create a new bitmap this size
            samplebmp = New Bitmap(sourceWidth, sourceHeight)

            ' now create a graphics object from this image
            g = Graphics.FromImage(samplebmp)

            ' clear the bitmap
            g.Clear(Color.White)

            ' set the formatting options for the string
            sf = StringFormat.GenericDefault
            sf.FormatFlags = StringFormatFlags.NoClip

            ' set the resolution and smoothing mode
            g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            g.SmoothingMode = SmoothingMode.HighQuality

            ' draw the document to the new bitmap
            Dim y As Integer = 0
            Dim x As Integer = 0

            documentPage.Draw(g, x, y, 1.0F, False, False)

            ' create a new image from this image
            ' being limited to 300x300 (or whatever)

            Dim myCallback As New Image.GetThumbnailImageAbort(AddressOf ThumbnailCallback)

            Dim origWidth As Integer = samplebmp.Width
            Dim origHeight As Integer = samplebmp.Height
            Dim mRatio As Double = Math.Min((targetWidth / origWidth), (targetHeight / origHeight))
            Dim immWidth As Integer = CType(mRatio * origWidth, Integer)
            Dim immHeight As Integer = CType(mRatio * origHeight, Integer)

            ' get the thumbnail from the samplebmp
            Try
                thumbBmp = samplebmp.GetThumbnailImage(immWidth, immHeight, myCallback, IntPtr.Zero)
            Catch ex As AccessViolationException
                Return GetBlankThumbnail(targetWidth, targetHeight, True)
            End Try


            docthumbfinal = New Bitmap(targetWidth, targetHeight)

            'Set center point
            g.Dispose()
            g = Graphics.FromImage(docthumbfinal)
            g.Clear(Color.White)

            Dim posy As Integer
            Dim posx As Integer

            'Center the thumbnail
            If thumbBmp.Height < targetHeight Then
                ' An 800x1000 page into 160x160 gives ratio 0.16 and 128x160, so posx = 16 and
                ' posy = 0.
                posy = (targetHeight - thumbBmp.Height) \ 2
            End If

            If thumbBmp.Width < targetWidth Then
                posx = (targetWidth - thumbBmp.Width) \ 2
            End If

            g.DrawImage(thumbBmp, posx, posy, thumbBmp.Width, thumbBmp.Height)

            ' draw naughty border
            pn = New Pen(Color.DarkGray, 1)
            ' DrawRectangle covers width + 1 pixels, so the -1 keeps the outline on the
            ' thumbnail's last row and column. A 128x160 thumbnail is outlined from posx to posx +
            ' 127.
            g.DrawRectangle(pn, posx, posy, thumbBmp.Width - 1, thumbBmp.Height - 1)

            ' send back a cloned image as the thumbBpm may be locking the xml
            ' resource file and stop saves for other resources
            Return docthumbfinal.Clone

        Finally
            If Not pn Is Nothing Then pn.Dispose()
            If Not g Is Nothing Then g.Dispose()
            If Not sf Is Nothing Then sf.Dispose()
            If Not samplebmp Is Nothing Then samplebmp.Dispose()
            If Not thumbBmp Is Nothing Then thumbBmp.Dispose()
            If Not docthumbfinal Is Nothing Then docthumbfinal.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Gets a thumbnail from an xml resource file. These are 
    ''' usually written by svn but the technique also works
    ''' for objects.
    ''' </summary>
    ''' <param name="filePath">The xml document's path </param>
    ''' <returns>An image thumbnail at the specified size
    ''' or nothing</returns>
    Public Function GetThumbnailFromFile(ByVal filePath As String, ByVal targetWidth As Integer) As Image
        ' build the xpath doc
        Dim XmlDoc As New Xml.XmlDocument()
        ' Without a resolver the loader doesn't fetch external DTDs or entities referenced by the
        ' file.
        XmlDoc.XmlResolver = Nothing

        ' load the doc
        Dim fs As IO.FileStream = Nothing
        Dim xp As XPathNavigator
        Dim xpi As XPathNodeIterator
        Dim tn As Image = Nothing


        Try

            ' FileShare.None makes the open fail with IOException while any other handle is open
            ' on the file. It also blocks other openers until fs is disposed in the Finally.
            Try
                ' open the file for reading
                fs = IO.File.Open(filePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
            Catch ex As ArgumentNullException
                Return Nothing
            Catch ex As ArgumentOutOfRangeException
                Return Nothing
            Catch ex As ArgumentException
                Return Nothing
            Catch ex As UnauthorizedAccessException
                Return Nothing
            Catch ex As NotSupportedException
                Return Nothing
            Catch ex As IO.DirectoryNotFoundException
                Return Nothing
            Catch ex As IO.PathTooLongException
                Return Nothing
            Catch ex As IO.FileNotFoundException
                Return Nothing
            Catch ex As IO.IOException
                ' this is quite possibly because the resource
                ' xml file is being accessed by the process
                ' that wrote it, so return a blank image for now
                Return Nothing
            End Try


            Try
                XmlDoc.Load(fs)
            Catch ex As Xml.XmlException
                Return Nothing
            Catch ex As IO.IOException
                ' this is quite possibly because the resource
                ' xml file is being written by the process
                ' that reads it, so return a blank image for now
                Return Nothing
            End Try


            Try

                xp = XmlDoc.CreateNavigator()

                ' select the correct span object from within the xml... 
                xpi = xp.SelectDescendants("Thumbnail", "http://www.zallalor.com", True)

                ' moving to the first node in the list
                xpi.MoveNext()

                ' now get the child objects - an image or error
                xpi = xpi.Current.SelectChildren(XPathNodeType.Element)

                ' Only the first Thumbnail element in the given namespace is used, and its first
                ' child element's text must be the base64 image.
                If xpi.Count > 0 Then
                    ' go to the node
                    xpi.MoveNext()

                    ' user the parser to retrieve the image and return it
                    tn = ImageFromBase64String(xpi.Current.Value)

                    'check if we got an image
                    If tn Is Nothing Then Exit Try

                    'scale and return
                    If tn.Width > targetWidth Then
                        ' Together the two checks scale any width other than targetWidth to
                        ' exactly targetWidth, keeping the aspect ratio. The second never fires
                        ' after the first, because the result already matches.
                        Dim scaled As Image = ScaleImageToWidth(tn, targetWidth)
                        tn.Dispose()
                        tn = scaled
                    End If

                    If tn.Width < targetWidth Then
                        Dim scaled As Image = ScaleImageToWidth(tn, targetWidth)
                        tn.Dispose()
                        tn = scaled
                    End If

                End If
            Catch ex As ArgumentNullException
            Catch ex As ArgumentException
            End Try

            ' Nothing is returned when no thumbnail is found or its text doesn't decode. An
            ' argument error during scaling returns whatever tn held at that point.
            Return tn

        Finally
            If Not fs Is Nothing Then
                fs.Dispose()
            End If
        End Try


    End Function

    ''' <summary>
    ''' Gets a thumbnail with an opaque background and a border
    ''' for use as a blank thumb.
    ''' </summary>
    Public Function GetBlankThumbnail(targetWidth As Integer, targetHeight As Integer, border As Boolean) As Image
        Dim g As Graphics = Nothing
        Dim p As Pen = Nothing
        Dim tn As Image = Nothing

        Try
            ' Both sizes must be at least 1 or Bitmap throws ArgumentException.
            tn = New Bitmap(targetWidth, targetHeight)
            g = Graphics.FromImage(tn)
            g.Clear(Color.White)

            If border Then
                p = New Pen(Color.DarkGray, 1)
            Else
                p = New Pen(Color.White, 0)
            End If

            ' A pen of width 0 still draws 1 pixel; with border False it is white on white and
            ' invisible. The -1 keeps the outline inside: 100x80 is outlined from (0,0) to
            ' (99,79).
            g.DrawRectangle(p, 0, 0, targetWidth - 1, targetHeight - 1)

            Return tn.Clone


        Finally
            If Not p Is Nothing Then p.Dispose()
            If Not g Is Nothing Then g.Dispose()
            If Not tn Is Nothing Then tn.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Image.FromFile reports an unsupported format as OutOfMemoryException. That and a missing
    ''' file give False; other errors, such as an empty or inaccessible path, propagate.
    ''' </summary>
    Public Function IsAnImageFile(ByVal fileName As String) As Boolean
        Dim img As Image = Nothing

        Try
            ' try to create an image from this file
            Try
                img = Image.FromFile(fileName)
            Catch ex As OutOfMemoryException
                ' file is NOT an image and not JPEG etc etc
                Return False
            Catch ex As IO.FileNotFoundException
                Return False
            End Try

            ' if we succeeeded, return true
            If Not img Is Nothing Then
                Return True
            Else
                Return False
            End If

        Finally
            ' Image.FromFile keeps the file locked until the image is disposed, so disposing here
            ' releases it.
            If Not img Is Nothing Then img.Dispose()
        End Try

    End Function

    Public Function SetImageOpacity(ByVal img As Image, ByVal opacity As Single) As Image
        Dim bmp As Bitmap = Nothing
        Dim g As Graphics = Nothing
        Dim cm As Imaging.ColorMatrix = Nothing
        Dim ia As Imaging.ImageAttributes = Nothing

        Try
            If img Is Nothing Then Return Nothing
            bmp = New Bitmap(img.Width, img.Height)
            g = Graphics.FromImage(bmp)
            cm = New ColorMatrix()
            ' The default ColorMatrix is the identity and Matrix33 scales alpha. Opacity 0.5
            ' halves the alpha of a fully opaque pixel (255), and 0 makes it invisible. The new
            ' Bitmap is 32bpp ARGB, so the alpha survives.
            cm.Matrix33 = opacity
            ia = New ImageAttributes()
            ia.SetColorMatrix(cm, ColorMatrixFlag.[Default], ColorAdjustType.Bitmap)
            Dim rc As Rectangle = New Rectangle(0, 0, bmp.Width, bmp.Height)
            g.DrawImage(img, rc, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, ia)
            Return bmp.Clone
        Finally
            If Not bmp Is Nothing Then bmp.Dispose()
            If Not g Is Nothing Then g.Dispose()
            If Not ia Is Nothing Then ia.Dispose()
        End Try
    End Function

End Module
