''' <summary>
''' A list of reservations (BFOReservation); named as a parameter and return type only.
''' </summary>
Public Class BFOColReservation
    Inherits BLData60.BNHBaseDataClass
End Class
