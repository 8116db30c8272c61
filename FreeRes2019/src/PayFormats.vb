''' <summary>The amount boxes of the pay panel (UcPay): which one a payment goes to first.</summary>
Public Enum PayFormats
    Cash
    VISA
    PayOthers
    Vouchers
End Enum
