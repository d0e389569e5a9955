' Holds the path, name and folder of one recently used document and moves them to and from XML
' through IWriteRead. ReadXml hands the node iterator to XmlUtilities.ReadProperties to fill the
' properties, and WriteXml wraps XmlUtilities.WriteProperties output in an element named after the
' runtime type.
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Xml.XPath

Public Class RecentDocument
    Implements IWriteRead

#Region "Properties"

    ''' <summary>
    ''' Starts empty, so an instance that was never read from XML reports empty strings rather than
    ''' Nothing.
    ''' </summary>
    Private _filePath As String = String.Empty
    <System.ComponentModel.Browsable(True)> Public Property FilePath() As String
        Get
            Return Me._filePath
        End Get
        Set(ByVal Value As String)
            Me._filePath = Value
        End Set
    End Property

    Private _fileName As String = String.Empty
    <System.ComponentModel.Browsable(True)> Public Property FileName() As String
        Get
            Return Me._fileName
        End Get
        Set(ByVal value As String)
            Me._fileName = value
        End Set
    End Property

    Private _fileFolder As String = String.Empty
    <System.ComponentModel.Browsable(True)> Public Property FileFolder() As String
        Get
            Return Me._fileFolder
        End Get
        Set(ByVal value As String)
            Me._fileFolder = value
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

#End Region

#Region "Read Write Xml"

    Public Sub ReadXml(ByVal myIterator As XPath.XPathNodeIterator) Implements IWriteRead.ReadXml

        ' A Nothing iterator is ignored and the properties keep their current values, whereas
        ' WriteXml throws on a Nothing writer.
        If myIterator IsNot Nothing Then

            XmlUtilities.ReadProperties(myIterator, Me)

        End If

    End Sub

    Friend Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter Implements IWriteRead.WriteXml

        If myWriter Is Nothing Then Throw New ArgumentNullException("myWriter")

        ' Properties are written between start and end, so they nest inside one element named
        ' like the class (RecentDocument, RecentWordList ...).
        myWriter.WriteStartElement(Me.GetType().Name)

        ' The writer is reassigned from the return value, so the end element and the returned
        ' writer use whichever writer WriteProperties hands back.
        myWriter = XmlUtilities.WriteProperties(myWriter, Me, String.Empty)

        myWriter.WriteEndElement()

        Return myWriter

    End Function

#End Region

End Class
