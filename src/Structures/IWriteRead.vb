Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' An object that writes itself into, and reads itself back from, a document's XML.
''' TCollection.WriteXml/ReadXml look for this interface by name on each item.
''' </summary>
Public Interface IWriteRead
    Inherits Global.System.IO.IRead, Global.System.IO.IWrite
End Interface

' The two halves of IWriteRead. Their users (MissingWordsValueSet, SentenceFinishersValueSet)
' name them IO.IRead / IO.IWrite, and the same files' neighbours call IO.File and IO.Path. A
' namespace of the program's own called IO (root or Sentences.IO) would hide System.IO from
' those calls, because Visual Basic binds IO to the nearest namespace of that name. Declared in
' System.IO, the interfaces join that namespace, so IO.IRead and IO.Path both resolve.
Namespace Global.System.IO

    Public Interface IRead
        ''' <summary>Reads the object from the element the iterator stands on.</summary>
        Sub ReadXml(ByVal myIterator As XPathNodeIterator)
    End Interface

    Public Interface IWrite
        ''' <summary>Writes the object as one element and returns the writer for the next item.</summary>
        Function WriteXml(ByVal myWriter As XmlTextWriter) As XmlTextWriter
    End Interface

End Namespace
