Imports BLData60
''' <summary>
''' The inspection mark of one room, as the housekeeping supervisor leaves it in the Inspected
''' column of DMUC_FOPhong: Status 1 is inspected.
''' </summary>
Public Class DMUC_FOPhongInspected_Cls
    Inherits BNHBaseDataClass
    Private mvarRoomNo As String = ""
    Private mvarStatus As Integer

    Friend Property RoomNo() As String
        Get
            RoomNo = mvarRoomNo
        End Get
        Set(ByVal Value As String)
            mvarRoomNo = Value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property
End Class
