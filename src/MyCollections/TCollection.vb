' Extends the framework Collection with sorting, XML round-tripping, cloning and disposal, each
' driven by what the items themselves implement. Sort casts the backing store to List(Of T) and
' sorts it in place. WriteXml and ReadXml form a pair: one wraps the IWriteRead items in a named
' element, and the other finds that element and rebuilds one item per child. Clone and Dispose act
' only on items implementing ICloneable or IDisposable.
Imports System.Xml

Namespace MyCollections
    Public Class TCollection(Of TGenericType)
        Inherits ObjectModel.Collection(Of TGenericType)
        Implements ICloneable, IDisposable

#Region " Constructors "

        Public Sub New()
        End Sub
        ''' <summary>
        ''' The given list is wrapped, not copied, so edits show in both. Sort throws
        ''' InvalidCastException unless it is a List(Of T).
        ''' </summary>
        Public Sub New(ByVal list As IList(Of TGenericType))
            MyBase.New(list)
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Sorts the items of the collection.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Sort()
            ' Uses the default comparer of TGenericType. The parameterless constructor supplies
            ' the List(Of T) store that this cast needs.
            CType(Items(), List(Of TGenericType)).Sort()
        End Sub
        Public Sub Sort(ByVal comparer As IComparer(Of TGenericType))
            CType(Items(), List(Of TGenericType)).Sort(comparer)
        End Sub
        Public Sub Sort(ByVal index As Integer, ByVal count As Integer, ByVal comparer As IComparer(Of TGenericType))
            CType(Items(), List(Of TGenericType)).Sort(index, count, comparer)
        End Sub
        Public Sub Sort(ByVal comparison As Comparison(Of TGenericType))
            CType(Items(), List(Of TGenericType)).Sort(comparison)
        End Sub
        ''' <summary>
        ''' Writes the items into the xml.
        ''' </summary>
        ''' <param name="writer"></param>
        ''' <remarks></remarks>
        Public Function WriteXml(ByVal writer As Xml.XmlTextWriter, ByVal name As String) As Xml.XmlTextWriter

            ' A null writer is returned as Nothing, and nothing is written.
            If writer IsNot Nothing Then
                ' ReadXml must be given this same name to find the element again.
                writer.WriteStartElement(name, "http://www.zallalor.com")

                For Each item As TGenericType In Me
                    ' The interface is matched by name, ignoring case, and a null item throws
                    ' here. Items without it are left out of the XML.
                    Dim myInterface As Type = item.GetType().GetInterface("IWriteRead", True)

                    If myInterface IsNot Nothing Then
                        Dim writeRead As IWriteRead = item
                        writer = writeRead.WriteXml(writer)
                    End If
                Next

                writer.WriteEndElement()
            End If

            Return writer
        End Function
        ''' <summary>
        ''' Reads the items from the xml.
        ''' </summary>
        ''' <param name="myIterator"></param>
        ''' <remarks></remarks>
        Public Sub ReadXml(ByVal myIterator As XPath.XPathNodeIterator, ByVal name As String, ByVal className As String)
            If myIterator IsNot Nothing Then
                Try
                    ' Passing True lets the iterator's own node match too. Only the first match is
                    ' read below.
                    Dim Iterator As XPath.XPathNodeIterator = myIterator.Current.SelectDescendants(name, "http://www.zallalor.com", True)

                    ' If the element is missing, the collection is left unchanged. Otherwise read
                    ' items are appended after any existing ones.
                    If Iterator.Count = 0 Then Return

                    Iterator.MoveNext()
                    Dim iterator2 As XPath.XPathNodeIterator = Iterator.Current.SelectChildren(Xml.XPath.XPathNodeType.Element)

                    While iterator2.MoveNext()
                        ' className is relative to the ZallaLor.VocabularyWF5 namespace. One new
                        ' instance is made per child element.
                        Dim obj As Object = Utilities.CreateInstance("ZallaLor.VocabularyWF5." & className)
                        ' Instances that do not implement IWriteRead are discarded, so their
                        ' elements are lost.
                        Dim myInterface As Type = obj.GetType().GetInterface("IWriteRead", True)

                        If myInterface IsNot Nothing Then
                            Dim writeRead As IWriteRead = obj
                            ' A clone is passed so the item's reader can move it without
                            ' disturbing this loop.
                            writeRead.ReadXml(iterator2.Clone)
                            Items.Add(writeRead)
                        End If
                    End While
                Finally
                End Try
            End If
        End Sub
        ''' <summary>
        ''' Clones the collection.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            ' The copy is always a plain TCollection, even for a derived class. Items without
            ' ICloneable are dropped, so the copy can hold fewer items.
            Dim doc2 As New TCollection(Of TGenericType)

            For Each item As TGenericType In Me
                Dim myInterface As Type = item.GetType().GetInterface("ICloneable", True)

                If myInterface IsNot Nothing Then
                    Dim iClone As ICloneable = item
                    doc2.Add(iClone.Clone)
                End If
            Next

            Return doc2
        End Function

#End Region

#Region " IDisposable Members "

        Private disposedValue As Boolean = False        ' To detect redundant calls

        ' IDisposable
        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
            ' Items are disposed but stay in the collection. The flag makes a second call do
            ' nothing.
            If Not Me.disposedValue Then
                If disposing Then
                    For Each item As TGenericType In Me
                        Dim myInterface As Type = item.GetType().GetInterface("IDisposable", True)

                        If myInterface IsNot Nothing Then
                            Dim idisp As IDisposable = item
                            idisp.Dispose()
                        End If
                    Next
                End If
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

#End Region

    End Class
End Namespace
