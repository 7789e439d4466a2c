''' <summary>
''' items has no default, so a response without that key leaves it Nothing.
''' </summary>
Public Class SmartMagento_OrderAPI_GetOrders
    Public Property items As List(Of SmartMagento_OrderAPI_GetOrders_Order)
    Public Property total_count As Int32

End Class
