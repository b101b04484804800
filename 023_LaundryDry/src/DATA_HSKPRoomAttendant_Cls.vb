''' <summary>
''' The room attendant of a supervisor check-list line. The line holds one (mObjAttendant) but no
''' code reads a member of it yet.
''' </summary>
Public Class DATA_HSKPRoomAttendant_Cls
    Inherits BLData60.BNHBaseDataClass
End Class
