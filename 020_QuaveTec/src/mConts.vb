''' <summary>
''' IDs of the payment methods that the payment dialog and the folio posting treat apart
''' (DMUC_CHPaymentMethod: 1 cash, paid in a currency; 2 credit card, issued by a card maker).
''' </summary>
Module mConts
    Public Const mIDCash As Integer = 1
    Public Const mIDCreditCard As Integer = 2
End Module
