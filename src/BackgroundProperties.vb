' Holds the settings for a page background image: whether it shows, whether it is limited to the
' first page, an opacity percentage, a zoom factor, and two image references. Reading and writing
' are handed to XmlUtilities under the element name "Background", and writing is skipped when no
' MyBackgroundImage is set. Clone makes a memberwise copy and then gives the copy its own copies
' of both images.
Imports System.Xml

Public Class BackgroundProperties
    Implements ICloneable

    Public Sub New()
        MyBase.New()

        Visible = True
        FirstPageOnly = True
        Opacity = 10
        Stretch = 1
    End Sub

#Region " Properties "
    <ComponentModel.Browsable(True)> _
    Public Property Visible() As Boolean

    <ComponentModel.Browsable(True)> _
    Public Property FirstPageOnly() As Boolean

    <ComponentModel.Browsable(True)> _
    Public Property OriginalImage() As Image   'Contents written to file

    <ComponentModel.Browsable(True)> _
    Public Property MyBackgroundImage() As Image

    <ComponentModel.Browsable(True)> _
    Public Property Opacity() As Integer       'Percentage of image used to compose watermark

    <ComponentModel.Browsable(True)> _
    Public Property Stretch() As Integer       'Zoom factor
#End Region

#Region " Functions "
    Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
        If writer Is Nothing Then
            Return Nothing
        End If

        ' With no MyBackgroundImage nothing is written, but the writer is still returned, so a
        ' Nothing result only ever means a Nothing writer was passed in.
        If Not MyBackgroundImage Is Nothing Then
            XmlUtilities.WriteProperties(writer, Me, "Background")
        End If

        Return writer
    End Function

    Public Function ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) As Boolean
        XmlUtilities.ReadProperties(myIterator, Me, "Background")
        ' Always returns True; whatever XmlUtilities.ReadProperties does on bad input is not
        ' turned into False here.
        Return True
    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' MemberwiseClone leaves both Image references shared, so the checks below replace them
        ' with Image.Clone copies and disposing one object's images cannot affect the other's.
        Dim clonedProperties As BackgroundProperties = CType(Me.MemberwiseClone, BackgroundProperties)

        If Not OriginalImage Is Nothing Then
            clonedProperties.OriginalImage = CType(OriginalImage.Clone, Image)
        End If

        If Not MyBackgroundImage Is Nothing Then
            clonedProperties.MyBackgroundImage = CType(MyBackgroundImage.Clone, Image)
        End If

        Return clonedProperties
    End Function

#End Region

End Class
