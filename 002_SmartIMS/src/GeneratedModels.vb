' Plain data holders for one order's shipping totals, line items and payment, filled from the
' order data by Json.NET. There are no methods and no shared state; each instance only carries
' values. Every property except the payment's additional_information list starts at a default, so
' a key missing from the data leaves that default in place rather than Nothing.
Imports Newtonsoft.Json

''' <summary>
''' Properties bind by name to the keys of the order data, so renaming one stops it being filled.
''' Every amount here is a decimal number.
''' </summary>
Public Class SmartMagento_OrderAPI_GetOrders_Order_ExtensionAttributes_ShippingAssignments_Shipping_Total
    ''' <summary>
    ''' An amount missing from the data reads as 0 here, so it cannot be told apart from an amount
    ''' that really is zero.
    ''' </summary>
    Public Property base_shipping_amount As Decimal = 0
    Public Property base_shipping_discount_amount As Decimal = 0
    Public Property base_shipping_discount_tax_compensation_amnt As Decimal = 0
    Public Property base_shipping_incl_tax As Decimal = 0
    Public Property base_shipping_tax_amount As Decimal = 0
    Public Property shipping_amount As Decimal = 0
    Public Property shipping_discount_amount As Decimal = 0
    Public Property shipping_discount_tax_compensation_amount As Decimal = 0
    Public Property shipping_incl_tax As Decimal = 0
    Public Property shipping_tax_amount As Decimal = 0
    Public Property base_shipping_invoiced As Decimal = 0
    Public Property shipping_invoiced As Decimal = 0
    Public Property base_shipping_canceled As Decimal = 0
    Public Property shipping_canceled As Decimal = 0

End Class

''' <summary>
''' Decimal amounts sit beside Integer ids, counts and flags and String text; with default
''' serializer settings, a value that does not fit its declared type makes deserializing the whole
''' order fail, not just this item.
''' </summary>
Public Class SmartMagento_OrderAPI_GetOrders_Order_Items
    Public Property amount_refunded As Decimal = 0
    Public Property applied_rule_ids As String = String.Empty
    Public Property base_amount_refunded As Decimal = 0
    Public Property base_discount_amount As Decimal = 0
    Public Property base_discount_invoiced As Decimal = 0
    Public Property base_discount_tax_compensation_amount As Decimal = 0
    Public Property base_original_price As Decimal = 0
    Public Property base_price As Decimal = 0
    Public Property base_price_incl_tax As Decimal = 0
    Public Property base_row_invoiced As Decimal = 0
    Public Property base_row_total As Decimal = 0
    Public Property base_row_total_incl_tax As Decimal = 0
    Public Property base_tax_amount As Decimal = 0
    Public Property base_tax_invoiced As Decimal = 0
    ''' <summary>
    ''' Timestamps stay as strings and are not parsed here, so a caller that parses them must also
    ''' expect "1899-01-01", the value left when the key is absent.
    ''' </summary>
    Public Property created_at As String = "1899-01-01"
    Public Property discount_amount As Decimal = 0
    Public Property discount_invoiced As Decimal = 0
    Public Property discount_percent As Integer = 0
    Public Property free_shipping As Integer = 0
    Public Property discount_tax_compensation_amount As Decimal = 0
    Public Property discount_tax_compensation_canceled As Decimal = 0
    ''' <summary>
    ''' Flags such as is_qty_decimal and is_virtual are Integer, not Boolean, so code reading them
    ''' compares numbers rather than testing True or False.
    ''' </summary>
    Public Property is_qty_decimal As Integer = 0
    Public Property is_virtual As Integer = 0
    Public Property item_id As Integer = 0
    Public Property name As String = String.Empty
    Public Property no_discount As Integer = 0
    Public Property order_id As Integer = 0
    Public Property original_price As Decimal = 0
    Public Property price As Decimal = 0
    Public Property price_incl_tax As Decimal = 0
    Public Property product_id As Integer = 0
    Public Property product_type As String = String.Empty
    Public Property qty_canceled As Integer = 0
    Public Property qty_invoiced As Integer = 0
    Public Property qty_ordered As Integer = 0
    Public Property qty_refunded As Integer = 0
    Public Property qty_shipped As Integer = 0
    Public Property quote_item_id As Integer = 0
    Public Property row_invoiced As Decimal = 0
    Public Property row_total As Decimal = 0
    Public Property row_total_incl_tax As Decimal = 0
    Public Property row_weight As Decimal = 0
    Public Property sku As String = String.Empty
    Public Property store_id As Integer = 0
    Public Property tax_amount As Decimal = 0
    Public Property tax_canceled As Decimal = 0
    Public Property tax_percent As Decimal = 0
    Public Property updated_at As String = "1899-01-01"
    Public Property weight As Decimal = 0
    Public Property discount_tax_compensation_invoiced As Decimal = 0
End Class




Public Class SmartMagento_OrderAPI_GetOrders_Order_Payment
    Public Property account_status As String = String.Empty
    ''' <summary>
    ''' This list has no initializer, so it is Nothing when the data lacks the key; check it before
    ''' iterating it or reading Count.
    ''' </summary>
    Public Property additional_information As List(Of String)
    Public Property amount_ordered As Decimal = 0
    Public Property base_amount_ordered As Decimal = 0
    Public Property base_shipping_amount As Decimal = 0
    ''' <summary>
    ''' These four card fields are strings initialised with the number 0, so without a matching key
    ''' each holds the text "0" instead of the empty string the other text fields start with.
    ''' </summary>
    Public Property cc_exp_year As String = 0
    Public Property cc_last4 As String = 0
    Public Property cc_ss_start_month As String = 0
    Public Property cc_ss_start_year As String = 0
    Public Property entity_id As Integer = 0
    Public Property method As String = String.Empty
    Public Property parent_id As Integer = 0
    Public Property shipping_amount As Decimal = 0
    Public Property base_amount_paid_online As Decimal = 0
    Public Property last_trans_id As String = String.Empty
    Public Property shipping_captured As Decimal = 0

End Class
