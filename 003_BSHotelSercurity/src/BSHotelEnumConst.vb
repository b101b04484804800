Option Strict Off
Option Explicit On
''' <summary>
''' Table codes of the activity log for the hotel's own catalogues.
''' </summary>
Public Class BSHotelEnumConst
    Public Enum SystemTableID
        DINHMUC = 203
        DMUC_CHiDoTieuHaoTheoPhong = 204
    End Enum
End Class

''' <summary>
''' Table codes of the activity log for the client applications' catalogues.
''' </summary>
Public Class BSEnumConstClientApp
    Public Enum SystemTableID
        BLKVatTu1 = 205
    End Enum
End Class

''' <summary>
''' Actions of the activity log written by the restaurant client.
''' </summary>
Public Class BSNHEnumConstantClientApp
    Public Enum ActivityID
        NH_HOTEL_DELETE = 3
    End Enum
End Class

''' <summary>
''' Actions of the activity log: Add = 1, Edit = 4, as TypeActionNames.
''' </summary>
Public Enum BSTheoDoiAction
    Add = 1
    Edit = 4
End Enum

''' <summary>
''' Table codes of the activity log for the front-office catalogues.
''' </summary>
Public Enum BSTheoDoiTable
    FODMRateCodeDetails = 206
End Enum
