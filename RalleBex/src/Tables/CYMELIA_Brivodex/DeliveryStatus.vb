' Delivery states: already printed or sent, or pending print, email or both.
Namespace Tables.CYMELIA_Brivodex
    Public Enum DeliveryStatus
        AlreadyPrintedOrSent
        ToBePrinted
        ToBeEmailed
        ToBePrintedAndEmailed
    End Enum
End Namespace
