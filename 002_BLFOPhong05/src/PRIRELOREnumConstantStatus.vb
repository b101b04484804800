''' <summary>
''' Status of a room on the house-status plan, as the plan works it out from the stays, the
''' clean/dirty flag, the inspection list and the out-of-order blocks of the day.
''' </summary>
Public Class PRIRELOREnumConstantStatus
    Public Enum EnumPRIRELORRoomStatus
        VACANT_CLEANED_READY_AVABLE = 0
        VACANT_UNCLEANED = 1
        VACANT_INSPECTED = 2
        VACANT_CLEANED_NO_READY = 3
        VACANT_CLEANED_AFC = 4
        VACANT_DIRTY_AFC = 5
        OCCCHECKIN = 6
        OCCSTY = 7
        OCCLSTY = 8
        OCCEXTEND = 9
        OCCDEPAR_RESER = 10
        OCCDEPAR_RESER_LSTY = 11
        ROOMCOMP = 12
        HOUSEUSE = 13
        OutOFORDER = 14
    End Enum
End Class
