''' <summary>
''' Plain data classes describing one order line item and the shipping details of an order, with
''' snake_case property names kept as they stand. The classes hold no logic, and their values are
''' only read and written by other code. The shipping class ties the others together by holding an
''' address object and a total object alongside a method string. Most scalar properties start at
''' zero or an empty string, so a property that is never assigned reads as 0 or "" rather than
''' Nothing. The nested objects and the street list have no initializer, so they stay Nothing until
''' code assigns them.
''' </summary>
Public Class SmartMagento_OrderAPI_GetOrders_Order_ExtensionAttributes_ShippingAssignments_Items
    Public Property amount_refunded As Decimal = 0
    Public Property applied_rule_ids As String = String.Empty
    Public Property base_amount_refunded As Decimal = 0
    ''' <summary>
    ''' Base amounts and their plain counterparts, such as base_price and price, are stored side by
    ''' side. Nothing here converts one into the other or checks that they agree.
    ''' </summary>
    Public Property base_discount_amount As Decimal = 0.0
    Public Property base_discount_invoiced As Decimal = 0.0
    Public Property base_discount_tax_compensation_amount As Decimal = 0
    Public Property base_original_price As Decimal = 0.0
    Public Property base_price As Decimal = 0.0
    Public Property base_price_incl_tax As Decimal = 0.0
    Public Property base_row_invoiced As Decimal = 0.0
    Public Property base_row_total As Decimal = 0.0
    Public Property base_row_total_incl_tax As Decimal = 0.0
    Public Property base_tax_amount As Decimal = 0.0
    Public Property base_tax_invoiced As Decimal = 0
    ''' <summary>
    ''' Timestamps are kept as raw text and never parsed, so comparing or sorting them is left to
    ''' callers.
    ''' </summary>
    Public Property created_at As String = String.Empty
    Public Property discount_amount As Decimal = 0.0
    Public Property discount_invoiced As Decimal = 0.0
    ''' <summary>
    ''' The discount percentage is an Integer, while tax_percent further down is a Decimal and can
    ''' keep fractions.
    ''' </summary>
    Public Property discount_percent As Integer = 0
    Public Property free_shipping As Integer = 0
    Public Property discount_tax_compensation_amount As Decimal = 0
    Public Property discount_tax_compensation_canceled As Decimal = 0
    ''' <summary>
    ''' Flag-like values are stored as Integer rather than Boolean, so any numeric value is kept
    ''' unchanged.
    ''' </summary>
    Public Property is_qty_decimal As Integer = 0
    Public Property is_virtual As Integer = 0
    Public Property item_id As Integer = 0
    Public Property name As String = String.Empty
    Public Property no_discount As Integer = 0
    Public Property order_id As Integer = 0
    Public Property original_price As Decimal = 0.0
    Public Property price As Decimal = 0.0
    Public Property price_incl_tax As Decimal = 0.0
    Public Property product_id As Integer = 0
    Public Property product_type As String = String.Empty
    ''' <summary>
    ''' Quantities are whole numbers in this model.
    ''' </summary>
    Public Property qty_canceled As Integer = 0
    Public Property qty_invoiced As Integer = 0
    Public Property qty_ordered As Integer = 0
    Public Property qty_refunded As Integer = 0
    Public Property qty_shipped As Integer = 0
    Public Property quote_item_id As Integer = 0
    Public Property row_invoiced As Decimal = 0.0
    Public Property row_total As Decimal = 0.0
    Public Property row_total_incl_tax As Decimal = 0.0
    Public Property row_weight As Decimal = 0.0
    Public Property sku As String = String.Empty
    Public Property store_id As Integer = 0
    Public Property tax_amount As Decimal = 0.0
    Public Property tax_canceled As Decimal = 0
    Public Property tax_invoiced As Decimal = 0
    Public Property tax_percent As Decimal = 0.0
    Public Property updated_at As String = String.Empty
    Public Property weight As Decimal = 0.0
    Public Property base_discount_tax_compensation_invoiced As Decimal = 0
    Public Property discount_tax_compensation_invoiced As Decimal = 0
    ''' <summary>
    ''' The applied tax detail is held as a single unparsed string.
    ''' </summary>
    Public Property weee_tax_applied As String = String.Empty
End Class
Public Class SmartMagento_OrderAPI_GetOrders_Order_ExtensionAttributes_ShippingAssignments_Shipping
    ''' <summary>
    ''' There is no default here, so address is Nothing until it is assigned and callers must check
    ''' it first.
    ''' </summary>
    Public Property address As SmartMagento_OrderAPI_GetOrders_Order_ExtensionAttributes_ShippingAssignments_Shipping_Address
    Public Property method As String = String.Empty
    ''' <summary>
    ''' Like address, total is Nothing until it is assigned.
    ''' </summary>
    Public Property total As SmartMagento_OrderAPI_GetOrders_Order_ExtensionAttributes_ShippingAssignments_Shipping_Total
End Class
Public Class SmartMagento_OrderAPI_GetOrders_Order_ExtensionAttributes_ShippingAssignments_Shipping_Address
    Public Property address_type As String = String.Empty
    Public Property city As String = String.Empty
    Public Property country_id As String = String.Empty
    Public Property customer_address_id As Integer = 0
    Public Property email As String = String.Empty
    Public Property entity_id As Integer = 0
    Public Property firstname As String = String.Empty
    Public Property lastname As String = String.Empty
    Public Property parent_id As Integer = 0
    Public Property postcode As String = String.Empty
    Public Property region As String = String.Empty
    Public Property region_code As String = String.Empty
    ''' <summary>
    ''' This holds several street lines, and it is Nothing rather than an empty list until it is
    ''' assigned.
    ''' </summary>
    Public Property street As List(Of String)
    Public Property telephone As String = String.Empty
    Public Property region_id As Integer = 0
    Public Property company As String = String.Empty
End Class
