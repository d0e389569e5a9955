''' <summary>
''' Holds four integer version parts; each starts at zero and is unchecked.
''' </summary>
Public Class AppVersion

#Region "Public Properties"

    Public Property Major() As Integer

    Public Property Minor() As Integer

    Public Property Build() As Integer

    Public Property Revision() As Integer
#End Region

End Class
