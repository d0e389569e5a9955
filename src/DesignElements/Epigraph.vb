' Holds an on/off flag and a text string and moves them to and from XML through XmlUtilities,
' which reads and writes this object's properties. There are two serialization pairs. WriteXml
' wraps the properties in an Epigraph element under a Properties section, and ReadXml reads them
' back with no section name. WriteProperties and ReadProperties use an Epigraph section name
' instead. Data written by one pair should therefore be read back by its matching partner. Cloning
' and disposal stay minimal because both fields are simple values.
Imports System.Xml
Imports System.Xml.XPath

Namespace DesignElements
    Public Class Epigraph
        Implements ICloneable, IDisposable, IWriteRead
        ''' <summary>
        ''' Defaults to true, so a new epigraph is shown until it is turned off.
        ''' </summary>
        Private _active As Boolean = True
        <ComponentModel.Browsable(True)> Public Property Active() As Boolean
            Get
                Return _active
            End Get
            Set(ByVal value As Boolean)
                _active = value
            End Set
        End Property
        Private _text As String = String.Empty
        <ComponentModel.Browsable(True)> Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
            End Set
        End Property
#Region " IWriteRead Methods "
        ''' <summary>
        ''' A null iterator is ignored and leaves the current values unchanged.
        ''' </summary>
        Public Sub ReadXml(ByVal myIterator As System.Xml.XPath.XPathNodeIterator) Implements IWriteRead.ReadXml
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me)
            End If
        End Sub
        ''' <summary>
        ''' Returns the writer it was given, or the one handed back by XmlUtilities, so calls can be
        ''' chained. A null writer passes straight through without any output.
        ''' </summary>
        Public Function WriteXml(ByVal myWriter As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter Implements IWriteRead.WriteXml
            If Not myWriter Is Nothing Then
                myWriter.WriteStartElement("Epigraph", "http://www.zallalor.com")
                myWriter = XmlUtilities.WriteProperties(myWriter, Me, "Properties")
                myWriter.WriteEndElement()
            End If
            Return myWriter
        End Function
        Public Function WriteProperties(ByVal writer As XmlTextWriter) As XmlTextWriter
            If Not writer Is Nothing Then
                writer = XmlUtilities.WriteProperties(writer, Me, "Epigraph")
            End If
            Return writer
        End Function
        ''' <summary>
        ''' Reads the same Epigraph section that WriteProperties writes, so the two must keep the
        ''' same section name.
        ''' </summary>
        Public Sub ReadProperties(ByVal myIterator As XPathNodeIterator)
            If Not myIterator Is Nothing Then
                XmlUtilities.ReadProperties(myIterator, Me, "Epigraph")
            End If
        End Sub
#End Region
#Region " ICloneable Methods "
        ''' <summary>
        ''' Creates a Clone of this epigraph.
        ''' </summary>
        ''' <returns>Object</returns>
        ''' <remarks>Must convert to type Epigraph on return.</remarks>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' A shallow copy is enough because the only fields are a Boolean and an immutable
            ' String.
            Dim completeClone As Epigraph = DirectCast(MemberwiseClone(), Epigraph)
            Return completeClone
        End Function
#End Region
#Region " DISPOSE METHODS "
        ''' <summary>
        ''' Implements IDisposable. Do not make this method Overridable.
        ''' A derived class should not be able to override this method.
        ''' </summary>
        ''' <remarks>See Dispose(Boolean) for details.</remarks>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        ''' <summary>
        ''' IDisposable pattern.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' No resources are held, so the disposing branch is empty. The flag is set on every
            ' call, which makes repeat calls harmless.
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            Me.disposedValue = True
        End Sub
        ' To detect redundant calls
        Private disposedValue As Boolean
#End Region
    End Class
End Namespace
