''' <summary>
''' Holds a single HideEvaluation flag that starts False and that ResetInfoPops clears again. Both
''' XML methods pass the fixed prefix "InfoPops" to XmlUtilities, so callers supply no prefix and
''' both sides always use the same one. Each method does nothing for a Nothing argument.
''' </summary>
Public Class InfoPops

#Region "Private Variables"
    Private _hideEvaluation As Boolean
#End Region

#Region "Public Properties"
    <System.ComponentModel.Browsable(True)> _
    Public Property HideEvaluation() As Boolean
        Get
            Return _hideEvaluation
        End Get
        Set(ByVal Value As Boolean)
            _hideEvaluation = Value
        End Set
    End Property
#End Region

    Sub ResetInfoPops()
        HideEvaluation = False
    End Sub


#Region "Public Methods"

    Function WriteProperties(ByVal writer As System.Xml.XmlTextWriter) As System.Xml.XmlTextWriter
        If writer IsNot Nothing Then
            writer = XmlUtilities.WriteProperties(writer, Me, "InfoPops")
        End If
        Return writer
    End Function

    Sub ReadProperties(ByVal iterator As System.Xml.XPath.XPathNodeIterator)
        If iterator IsNot Nothing Then
            XmlUtilities.ReadProperties(iterator, Me, "InfoPops")
        End If
    End Sub

#End Region

End Class
