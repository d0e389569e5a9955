''' <summary>
''' Wraps one data item for display; Dispose only clears the reference to it.
''' </summary>
Public Class DisplayItem
#Region "Properties"
    Public Property MyDataItem As Items.Item
#End Region

#Region "Dispose"
    Public Sub Dispose()
        MyDataItem = Nothing
    End Sub

#End Region
End Class
