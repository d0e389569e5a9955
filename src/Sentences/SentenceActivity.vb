Imports System.ComponentModel
Imports System.Xml
Imports System.Xml.XPath
Imports VisualHint.SmartPropertyGrid
Imports ZallaLor.VocabularyWF5.MyCollections

Namespace Sentences
    ''' <summary>
    ''' Base of the activities made from a sentence collection. It keeps the sentence pool and its
    ''' file and opens the sentence editor.
    ''' </summary>
    Public MustInherit Class SentenceActivity
        Inherits Activity

#Region " Sentences "

        Private _sentencePool As New TCollection(Of Sentence)
        ''' <summary>
        ''' The active sentences of the collection the activity draws from.
        ''' </summary>
        <Browsable(False)> _
        Public Property SentencePool() As TCollection(Of Sentence)
            Get
                Return _sentencePool
            End Get
            Set(ByVal value As TCollection(Of Sentence))
                If value Is Nothing Then value = New TCollection(Of Sentence)
                _sentencePool = value
            End Set
        End Property

        Private _filePath As String = String.Empty
        ''' <summary>
        ''' The sentence collection file the pool came from; empty for the default or an edited
        ''' collection.
        ''' </summary>
        <Browsable(False)> _
        Public Property FilePath() As String
            Get
                Return _filePath
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = String.Empty
                _filePath = value
            End Set
        End Property

        Private _sentenceEditor As String = String.Empty
        ''' <summary>
        ''' Grid row that opens the sentence editor; the text itself means nothing.
        ''' </summary>
        <Browsable(False), TypeConverter(GetType(Properties.TypeConverters.ConverterGeneric))> _
        Public Property SentenceEditor() As String
            Get
                Return _sentenceEditor
            End Get
            Set(ByVal value As String)
                _sentenceEditor = String.Empty
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' A new activity draws from the current sentence collection file, or from the default
        ''' sentences when there is none.
        ''' </summary>
        Protected Sub New()
            MyBase.New()
            ActivityType = ActivityTypeEnumeration.Sentences
            FilePath = FileUtilities.AcquireSentencesFilePath()
            If FilePath <> String.Empty Then
                SentencePool = SentenceUtilities.OpenSentences(FilePath, True)
            End If
            If SentencePool.Count = 0 Then
                FilePath = String.Empty
                SentencePool = SentenceUtilities.GetDefaultSentences()
            End If
        End Sub

#End Region

#Region " Sentence Editing "

        ''' <summary>
        ''' Opens the sentence editor on the activity's collection (its file while that is there,
        ''' else its pool). On OK the activity takes the edited sentences and generates again; the
        ''' result tells the document whether to apply them to the other sentence activities too.
        ''' </summary>
        Public Function EditSentenceCollection(ByVal allowAllDocOption As Boolean) As SentencesFileInfoArg
            Dim result As New SentencesFileInfoArg
            Using editor As New FormSentences()
                editor.SentencePool = DirectCast(SentencePool.Clone, TCollection(Of Sentence))
                editor.FilePath = FilePath
                editor.CheckBoxApplyToAllDocuments.Enabled = allowAllDocOption
                If editor.ShowDialog() = DialogResult.OK Then
                    result.IsEdited = True
                    result.SentencePool = editor.SentencePool
                    result.FilePath = editor.FilePath
                    result.ApplyToAllActivities = editor.CheckBoxApplyToAllActivities.Checked
                    result.ApplyToAllDocuments = allowAllDocOption AndAlso editor.CheckBoxApplyToAllDocuments.Checked
                    ApplySentenceCollection(DirectCast(editor.SentencePool.Clone, TCollection(Of Sentence)), editor.FilePath)
                Else
                    result.IsCanceled = True
                End If
            End Using
            Return result
        End Function

        ''' <summary>
        ''' Takes a new sentence pool and its file and generates the activity from it.
        ''' </summary>
        Public Sub ApplySentenceCollection(ByVal newSentencePool As TCollection(Of Sentence), ByVal newFilePath As String)
            SentencePool = newSentencePool
            FilePath = newFilePath
            ExerciseSetGenerate()
        End Sub

        Public Overrides Function EditElement1() As Boolean
            Return EditSentenceCollection(False).IsEdited
        End Function

        ''' <summary>
        ''' The Sentences row, which opens the sentence editor.
        ''' </summary>
        Protected Overrides Sub AppendSourceProperties(ByVal propGrid As PropertyGrid, ByVal categoryEnumerator As PropertyEnumerator)
            Dim propEnumerator As PropertyEnumerator = propGrid.AppendProperty(categoryEnumerator, PropertyIdEnumeration.ButtonEditElement1, "Sentences", Me, "SentenceEditor", "")
            propEnumerator.Property.Feel = propGrid.GetRegisteredFeel("editbutton")
            propEnumerator.Property.Tag = PropertyTagEnumeration.DocumentRefresh
            propEnumerator.Property.Comment = "Opens the sentence editor to select and edit the sentences of the activity."
        End Sub

#End Region

#Region " XML "

        ''' <summary>
        ''' Writes the sentence pool in a SentencesData node with its file, then the data
        ''' every activity has.
        ''' </summary>
        Friend Overrides Function WriteElement(ByVal writer As XmlTextWriter) As XmlTextWriter
            If writer Is Nothing Then Throw New ArgumentNullException("writer")
            writer.WriteStartElement("SentencesData", "http://www.zallalor.com")
            writer.WriteElementString("SentencesFile", "http://www.zallalor.com", FilePath)
            writer = SentencePool.WriteXml(writer, "SentencePool")
            writer.WriteEndElement()
            Return MyBase.WriteElement(writer)
        End Function

        Public Overrides Sub ReadElement(ByVal myIterator As XPathNodeIterator)
            Dim dataNode As XPathNodeIterator = AcquireDataNode(myIterator, "SentencesData")
            If dataNode IsNot Nothing Then
                Dim fileNode As XPathNodeIterator = AcquireDataNode(dataNode.Clone, "SentencesFile")
                If fileNode IsNot Nothing Then FilePath = fileNode.Current.Value
                Dim pool As New TCollection(Of Sentence)
                pool.ReadXml(dataNode.Clone, "SentencePool", "Sentences.Sentence")
                If pool.Count > 0 Then SentencePool = pool
            End If
            MyBase.ReadElement(myIterator)
        End Sub

#End Region

#Region " Cloning "

        ''' <summary>
        ''' Completes a memberwise copy of a sentence activity: the copy gets its own sentence
        ''' pool, then the parts every activity has.
        ''' </summary>
        Public Overloads Shared Function CloneBase(ByVal clonedObject As SentenceActivity) As Object
            If clonedObject Is Nothing Then Return Nothing
            clonedObject._sentencePool = DirectCast(clonedObject.SentencePool.Clone, TCollection(Of Sentence))
            Return Activity.CloneBase(clonedObject)
        End Function

        Public Overrides Function Clone() As Object
            Return CloneBase(DirectCast(MemberwiseClone(), SentenceActivity))
        End Function

#End Region

    End Class
End Namespace
