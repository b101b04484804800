''' <summary>
''' Kinds of the folio lines and events; the numbers are stored in DATA_FOFolio, DATA_FOGroupFolio
''' and DATA_FOEvents. A Module, so that files importing IxdaLio use the enums unqualified.
''' </summary>
Public Module BHMDefineTypeObject
    ''' <summary>
    ''' What a folio line comes from. Payment lines are 9: the revenue sums leave out FlagParent 9.
    ''' DatabaseTable and Appication are the laundry charge under its other names.
    ''' </summary>
    Public Enum TypeFlagParent
        eReceipt = 1
        eMiniBar = 2
        Laundry = 3
        DatabaseTable = 3
        Appication = 3
        PhoneFax = 4
        Restaurant = 5
        eDraft = 6
        Rebate = 7
        Payment = 9
        PaymentGroup = 9
    End Enum

    ''' <summary>
    ''' State of a folio line: 0 normal (the revenue sums take Status 0), 1 rebate (left out of
    ''' revenue), 2 correction.
    ''' </summary>
    Public Enum TypeStatus
        Normal = 0
        Activity = 0
        Rebate = 1
        Correction = 2
    End Enum

    ''' <summary>Detail kind of a folio line.</summary>
    Public Enum TypeTagDetailsObject
        eRoom = 1
        SC = 2
        VAT = 3
        LaMiniBar = 4
        LaundryCharge = 5
        Payment = 6
    End Enum

    ''' <summary>State of an event: 0 active (the event dialog saves only Status 0), 1 cancelled, 2 completed.</summary>
    Public Enum TypeStatusEvent
        JustCreate = 0
        Cancelled = 1
        Cancel = 1
        II_Cancelled = 1
        Completed = 2
    End Enum

    ''' <summary>Side of a posting: 0 a charge, 1 a credit (payments).</summary>
    Public Enum TypeFlagTypePost
        ChargeAndPost = 0
        OtherCharge = 0
        CR = 1
    End Enum
End Module
