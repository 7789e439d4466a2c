' Models one order record as settable properties: money amounts as Decimal, identifiers, counts
' and flags as Int32, and codes, names and timestamps as String, plus nested objects and lists for
' line items, billing address, payment, status history and extension attributes. The constructor
' gives each string and numeric property a non-null starting value, so a record that was never
' fully filled in still reads as empty strings, zeros and a placeholder date rather than Nothing.
' Of the nested members, only billing_address and payment start out as objects; the three others
' start as Nothing.
Imports Newtonsoft

Public Class SmartMagento_OrderAPI_GetOrders_Order
    Public Property applied_rule_ids As String
    Public Property base_currency_code As String
    Public Property base_discount_amount As Decimal
    Public Property base_grand_total As Decimal
    Public Property base_discount_tax_compensation_amount As Decimal
    Public Property base_shipping_amount As Decimal
    Public Property base_shipping_discount_amount As Decimal
    ''' <summary>
    ''' Spelled with "amnt", unlike shipping_discount_tax_compensation_amount below, so any code
    ''' that binds to properties by name must use this exact spelling.
    ''' </summary>
    Public Property base_shipping_discount_tax_compensation_amnt As Decimal
    Public Property base_shipping_incl_tax As Decimal
    Public Property base_shipping_tax_amount As Decimal
    Public Property base_subtotal As Decimal
    Public Property base_subtotal_incl_tax As Decimal
    Public Property base_tax_amount As Decimal
    Public Property base_total_due As Decimal
    Public Property base_to_global_rate As Decimal
    Public Property base_to_order_rate As Decimal
    Public Property billing_address_id As Int32
    Public Property coupon_code As String
    ''' <summary>
    ''' Timestamps are kept as raw strings, not DateTime, so nothing checks their format here and
    ''' callers must parse them before comparing or doing date arithmetic.
    ''' </summary>
    Public Property created_at As String
    Public Property customer_email As String
    Public Property customer_firstname As String
    Public Property customer_group_id As Int32
    Public Property customer_id As Int32
    ''' <summary>
    ''' This flag is an Int32 rather than a Boolean, and it starts at 0 after construction;
    ''' is_virtual and customer_note_notify follow the same pattern.
    ''' </summary>
    Public Property customer_is_guest As Int32
    Public Property customer_lastname As String
    Public Property customer_note_notify As Int32
    Public Property discount_amount As Decimal
    Public Property discount_description As String
    Public Property entity_id As Int32
    Public Property global_currency_code As String
    Public Property grand_total As Decimal
    Public Property discount_tax_compensation_amount As Decimal
    Public Property increment_id As String
    Public Property is_virtual As Int32
    Public Property order_currency_code As String
    Public Property protect_code As String
    Public Property quote_id As Int32
    Public Property remote_ip As String
    Public Property shipping_amount As Decimal
    Public Property shipping_description As String
    Public Property shipping_discount_amount As Decimal
    Public Property shipping_discount_tax_compensation_amount As Decimal
    Public Property shipping_incl_tax As Decimal
    Public Property shipping_tax_amount As Decimal
    Public Property state As String
    Public Property status As String
    Public Property store_currency_code As String
    Public Property store_id As Int32
    Public Property store_name As String
    Public Property store_to_base_rate As Decimal
    Public Property store_to_order_rate As Decimal
    Public Property subtotal As Decimal
    Public Property subtotal_incl_tax As Decimal
    Public Property tax_amount As Decimal
    Public Property total_due As Decimal
    Public Property total_item_count As Int32
    ''' <summary>
    ''' Held as Int32, so a fractional quantity cannot be stored here, unlike the Decimal money
    ''' fields.
    ''' </summary>
    Public Property total_qty_ordered As Int32
    Public Property updated_at As String
    Public Property weight As Decimal
    ''' <summary>
    ''' Has no initializer and is not set in the constructor, so it stays Nothing until assigned;
    ''' check it before iterating.
    ''' </summary>
    Public Property items As List(Of SmartMagento_OrderAPI_GetOrders_Order_Items)
    ''' <summary>
    ''' Created at construction, so reading its members on a fresh record does not throw; a later
    ''' assignment can still replace it, including with Nothing.
    ''' </summary>
    Public Property billing_address As SmartMagento_OrderAPI_GetOrders_Order_BillingAddress = New SmartMagento_OrderAPI_GetOrders_Order_BillingAddress
    Public Property payment As SmartMagento_OrderAPI_GetOrders_Order_Payment = New SmartMagento_OrderAPI_GetOrders_Order_Payment
    ''' <summary>
    ''' Like items, this list and extension_attributes below start as Nothing, unlike
    ''' billing_address and payment.
    ''' </summary>
    Public Property status_histories As List(Of SmartMagento_OrderAPI_GetOrders_Order_StatusHistories)
    Public Property extension_attributes As SmartMagento_OrderAPI_GetOrders_Order_ExtensionAttributes
    ''' <summary>
    ''' The canceled and invoiced totals from here down are all reset to zero by the constructor.
    ''' </summary>
    Public Property base_total_invoiced_cost As Decimal
    Public Property base_discount_canceled As Decimal
    Public Property base_shipping_canceled As Decimal
    Public Property base_subtotal_canceled As Decimal
    Public Property base_tax_canceled As Decimal
    Public Property base_total_canceled As Decimal
    Public Property discount_canceled As Decimal
    Public Property shipping_canceled As Decimal
    Public Property subtotal_canceled As Decimal
    Public Property tax_canceled As Decimal
    Public Property total_canceled As Decimal

    ''' <summary>
    ''' Runs after the property initializers for billing_address and payment, and only sets scalar
    ''' properties, so those two objects survive untouched.
    ''' </summary>
    Public Sub New()
        Me.applied_rule_ids = String.Empty
        Me.base_currency_code = String.Empty
        Me.base_discount_amount = Decimal.Zero
        Me.base_grand_total = Decimal.Zero
        ' The integer literal 0 widens to the same value as Decimal.Zero, so the mix of both forms
        ' in this constructor makes no difference.
        Me.base_discount_tax_compensation_amount = 0
        Me.base_shipping_amount = 0
        Me.base_shipping_discount_amount = 0
        Me.base_shipping_discount_tax_compensation_amnt = 0
        Me.base_shipping_incl_tax = 0
        Me.base_shipping_tax_amount = 0
        Me.base_subtotal = Decimal.Zero
        Me.base_subtotal_incl_tax = Decimal.Zero
        Me.base_tax_amount = 0
        Me.base_total_due = Decimal.Zero
        Me.base_to_global_rate = 0
        Me.base_to_order_rate = 0
        Me.billing_address_id = 0
        Me.coupon_code = String.Empty
        ' A parseable placeholder is used instead of an empty string, so DateTime.Parse on an
        ' unset record succeeds rather than throwing, and it yields a date earlier than any real
        ' order.
        Me.created_at = "1899-01-01"
        Me.customer_email = String.Empty
        Me.customer_firstname = String.Empty
        Me.customer_group_id = 0
        Me.customer_id = 0
        Me.customer_is_guest = 0
        Me.customer_lastname = String.Empty
        Me.customer_note_notify = 0
        Me.discount_amount = Decimal.Zero
        Me.discount_description = String.Empty
        Me.entity_id = 0
        Me.global_currency_code = String.Empty
        Me.grand_total = Decimal.Zero
        Me.discount_tax_compensation_amount = 0
        Me.increment_id = String.Empty
        Me.is_virtual = 0
        Me.order_currency_code = String.Empty
        Me.protect_code = String.Empty
        Me.quote_id = 0
        Me.remote_ip = String.Empty
        Me.shipping_amount = 0
        Me.shipping_description = String.Empty
        Me.shipping_discount_amount = 0
        Me.shipping_discount_tax_compensation_amount = 0
        Me.shipping_incl_tax = 0
        Me.shipping_tax_amount = 0
        Me.state = String.Empty
        Me.status = String.Empty
        Me.store_currency_code = String.Empty
        Me.store_id = 0
        Me.store_name = String.Empty
        Me.store_to_base_rate = 0
        Me.store_to_order_rate = 0
        Me.subtotal = Decimal.Zero
        Me.subtotal_incl_tax = Decimal.Zero
        Me.tax_amount = 0
        Me.total_due = Decimal.Zero
        Me.total_item_count = 0
        Me.total_qty_ordered = 0
        ' Uses the same placeholder as created_at, so on a record where neither was assigned, the
        ' two timestamps compare equal.
        Me.updated_at = "1899-01-01"
        Me.weight = Decimal.Zero
        Me.base_total_invoiced_cost = 0
        Me.base_discount_canceled = 0
        Me.base_shipping_canceled = 0
        Me.base_subtotal_canceled = Decimal.Zero
        Me.base_tax_canceled = 0
        Me.base_total_canceled = Decimal.Zero
        Me.discount_canceled = 0
        Me.shipping_canceled = 0
        Me.subtotal_canceled = Decimal.Zero
        Me.tax_canceled = 0
        Me.total_canceled = Decimal.Zero

    End Sub

End Class
