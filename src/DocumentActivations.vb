''' <summary>
''' Holds fifteen on/off switches and saves or restores them through XmlUtilities under a
''' caller-given prefix. Each switch is an auto-implemented Boolean that starts False. All is just
''' one more flag like the rest: setting it changes none of the others here, and no property checks
''' or depends on another. WriteProperties forwards a non-Nothing writer and returns the writer
''' XmlUtilities gives back. For a Nothing writer it returns Nothing without writing. ReadProperties
''' skips a Nothing iterator, leaving every switch at its current value.
''' </summary>
Public Class DocumentActivations
#Region "Public Properties"
    <System.ComponentModel.Browsable(True)> _
   Public Property All() As Boolean
    <System.ComponentModel.Browsable(True)> _
    Public Property Activities() As Boolean
    <System.ComponentModel.Browsable(True)> _
       Public Property Clues() As Boolean

    <System.ComponentModel.Browsable(True)> _
     Public Property WordBanks() As Boolean

    <System.ComponentModel.Browsable(True)> _
       Public Property AnswerBanks() As Boolean

    <System.ComponentModel.Browsable(True)> _
       Public Property TitleGroups() As Boolean

    <System.ComponentModel.Browsable(True)> _
      Public Property Numbering() As Boolean

    <System.ComponentModel.Browsable(True)> _
    Public Property Instructions() As Boolean
    <System.ComponentModel.Browsable(True)> _
       Public Property Titles() As Boolean
    <System.ComponentModel.Browsable(True)> _
   Public Property Alphabet() As Boolean

    <System.ComponentModel.Browsable(True)> _
   Public Property TextBlocks() As Boolean

    <System.ComponentModel.Browsable(True)> _
       Public Property Epigraphs() As Boolean
    <System.ComponentModel.Browsable(True)> _
       Public Property AnswerLines() As Boolean
    <System.ComponentModel.Browsable(True)> _
       Public Property Borders() As Boolean
    <System.ComponentModel.Browsable(True)> _
Public Property Grids() As Boolean
#End Region

#Region "Public Methods"

    Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter, ByVal prefix As String) As System.Xml.XmlTextWriter
        If writer IsNot Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, prefix)
        End If
        Return writer
    End Function

    Sub ReadProperties(ByVal myIterator As System.Xml.XPath.XPathNodeIterator, ByVal prefix As String)
        If myIterator IsNot Nothing Then
            XmlUtilities.ReadProperties(myIterator, Me, prefix)
        End If
    End Sub

#End Region
End Class
