' Plain data holders that describe a booking request. A request is made of room groups of one room
' type, each with the guests of every room, rate flags and fixed charges split into dated detail
' items. The constructors create the lists, so callers can add entries at once.
Imports BNH_SECURYTY05
Imports BLFOPhong
Imports BLKhachHang1
Imports GiaoDichNhaHang
Imports BLKVT60
Imports Guest05
Public Class BookingGuestInfo
    ''' <summary>
    ''' FullName has no default and is set by the constructor, while the name parts start empty.
    ''' </summary>
    Public FullName As String
    Public FirstName As String = ""
    Public LastName As String = ""
    Public City As String = ""
    ''' <summary>
    ''' Nullable, so an unknown birthday stays Nothing instead of a placeholder date.
    ''' </summary>
    Public Birthday As Date? = Nothing
    Public Passport As String = ""
    Public TitleID As Short = 0
    Public Nationality As String = ""
    Public AgeCategory As GuestAgeCategory = GuestAgeCategory.Adult
    Public Sub New(ByVal fullName As String)
        Me.FullName = fullName
    End Sub
End Class
Public Class FixChargeDetailItem

    Public UseDate As Date
    ''' <summary>
    ''' Quantity defaults to 1, so a detail that sets only UseDate and Price counts as one unit.
    ''' </summary>
    Public Quantity As Double = 1
    Public Price As Double
    Public GhiChu As String = ""
    Public AutoPost As Boolean = True

End Class
Public Class BookingFixCharge

    Public MaTK As String
    Public TenTK As String = ""
    Public Details As List(Of FixChargeDetailItem)

    Public Sub New(ByVal maTaiKhoan As String)
        Me.MaTK = maTaiKhoan
        Me.Details = New List(Of FixChargeDetailItem)
    End Sub

End Class
Public Class BookingRoomGroup
    Public RoomTypeID As Integer
    Public RepresentativeRoomID As Integer
    Public NumberOfRooms As Integer
    Public GuestsInEachRoom As List(Of BookingGuestInfo)
    Public DefaultRate As Double
    Public RateCodeID As Integer = 0
    Public PackageCodes As String = ""
    Public SpecialsCodes As String = ""
    Public IsNet As Boolean = False
    Public NoPost As Boolean = False
    Public IsComp As Boolean = False
    Public IsHouseUse As Boolean = False
    Public FixCharges As List(Of BookingFixCharge)

    Sub New()
        GuestsInEachRoom = New List(Of BookingGuestInfo)
        FixCharges = New List(Of BookingFixCharge)
    End Sub

End Class
