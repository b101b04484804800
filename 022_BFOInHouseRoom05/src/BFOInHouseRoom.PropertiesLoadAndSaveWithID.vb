' Reads and writes a room stay record for the BFOInHouseRoom class. Read-only properties format
' the status and times, and plain properties expose the fields. The loaders run the table's _Load
' procedure or a join query, and each hands the reader to a different GetObject mapper. SaveWithID
' first saves the linked guest, then inserts the stay through the table's _Insert procedure inside
' a transaction. After the commit it may call UpdateCode and create a group folio, writes audit
' rows when enabled, and saves the child collections keyed to mvarID; the loaders and savers show
' exceptions in a message box instead of rethrowing them.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLData60
Imports BLData60.BNHDBToolsBase
Imports IxdaLio.BHMDefine
Imports BLData60.BNHEnumData
Imports QuaveTec
Imports BFOGuest05
Imports BLFOPhong05

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass



#Region "Code chuyen"

    ''' <summary>
    ''' Maps mvarStatus to a display label. For a reservation the label depends on mvarConfirmed:
    ''' True gives "Res: Definite" and False gives "Res: Tentative". A status that no branch matches
    ''' leaves the result unset, so the property returns Nothing.
    ''' </summary>
    Public ReadOnly Property StatusShow() As String
        Get
            If mvarStatus = TypeStatusRoom.CheckIn Then
                StatusShow = "Check In"
            ElseIf mvarStatus = TypeStatusRoom.CheckOut Then
                StatusShow = "Checked Out"
            ElseIf mvarStatus = TypeStatusRoom.Reservation Then
                If mvarConfirmed Then
                    Return "Res: Definite"
                Else
                    Return "Res: Tentative"
                End If
            ElseIf mvarStatus = TypeStatusRoom.Cancel Then
                StatusShow = "Cancelllation"
            ElseIf mvarStatus = TypeStatusRoom.NoShow Then
                StatusShow = "No Show"
            ElseIf mvarStatus = TypeStatusRoom.WaitingList Then
                StatusShow = "Waiting"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds "hour:minute" from DepartureDate with no zero padding, so a departure at 9:05 yields
    ''' "9:5".
    ''' </summary>
    Public ReadOnly Property CheckOutTime() As String
        Get
            Return mvarDepartureDate.Hour & ":" & mvarDepartureDate.Minute
        End Get
    End Property
    ''' <summary>
    ''' Same format as CheckOutTime but from ArrivalDate, so an arrival at 14:00 yields "14:0".
    ''' </summary>
    Public ReadOnly Property CheckInTime() As String
        Get
            Return mvarArrivalDate.Hour & ":" & mvarArrivalDate.Minute
        End Get
    End Property
    ''' <summary>
    ''' Drops the time part of DepartureDate, so an 11:30 departure gives the same day at midnight.
    ''' </summary>
    Public ReadOnly Property DepDate() As Date
        Get
            DepDate = mvarDepartureDate.Date
        End Get
    End Property
    Public ReadOnly Property ArrDate() As Date
        Get
            ArrDate = mvarArrivalDate.Date
        End Get
    End Property
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal value As Integer)
            mvarParent = value
        End Set
    End Property
    Public Property CheckConnectingRoom() As Boolean
        Get
            CheckConnectingRoom = mvarCheckConnectingRoom
        End Get
        Set(value As Boolean)
            mvarCheckConnectingRoom = value
        End Set
    End Property
    ''' <summary>
    ''' SaveWithID sends Room.ID, so a room must be set before saving, and it hands this same object
    ''' to each shared guest.
    ''' </summary>
    Public Property Room() As BFOPhong
        Get
            Room = mvarRoom
        End Get
        Set(ByVal value As BFOPhong)
            mvarRoom = value
        End Set
    End Property
    ''' <summary>
    ''' SaveWithID saves this guest, sets its ParentGUID and sends its ID, so a guest must be
    ''' assigned before saving.
    ''' </summary>
    Public Property Guest() As BFOGuest
        Get
            Guest = mvarGuest
        End Get
        Set(ByVal value As BFOGuest)
            mvarGuest = value
        End Set
    End Property

    Public Property ArrivalDate() As Date
        Get
            ArrivalDate = mvarArrivalDate
        End Get
        Set(ByVal value As Date)
            mvarArrivalDate = value
        End Set
    End Property

    Public Property DepartureDate() As Date
        Get
            DepartureDate = mvarDepartureDate
        End Get
        Set(ByVal value As Date)
            mvarDepartureDate = value
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as set. Nothing here computes it from ArrivalDate and DepartureDate, so the
    ''' three values can disagree unless the caller keeps them aligned.
    ''' </summary>
    Public Property Nights() As Integer
        Get
            Nights = mvarNights
        End Get
        Set(ByVal value As Integer)
            mvarNights = value
        End Set
    End Property

    Public Property Audults() As Integer
        Get
            Audults = mvarAudults
        End Get
        Set(ByVal value As Integer)
            mvarAudults = value
        End Set
    End Property

    Public Property Childs() As typeChilds
        Get
            Childs = mvarChilds
        End Get
        Set(ByVal value As typeChilds)
            mvarChilds = value
        End Set
    End Property

    Public Property Rate() As Double
        Get
            Rate = mvarRate
        End Get
        Set(ByVal value As Double)
            mvarRate = value
        End Set
    End Property

    Public Property RateCode() As BFORateCode
        Get
            RateCode = mvarRateCode
        End Get
        Set(ByVal value As BFORateCode)
            mvarRateCode = value
        End Set
    End Property

    Public Property CurrencyUnit() As BLIndex
        Get
            CurrencyUnit = mvarCurrencyUnit
        End Get
        Set(ByVal value As BLIndex)
            mvarCurrencyUnit = value
        End Set
    End Property

    Public Property RoomType() As BLFOPhong05.BFORoomType
        Get
            RoomType = mvarRoomType
        End Get
        Set(ByVal value As BLFOPhong05.BFORoomType)
            mvarRoomType = value
        End Set
    End Property

    Public Property FixedRate() As Boolean
        Get
            FixedRate = mvarFixedRate
        End Get
        Set(ByVal value As Boolean)
            mvarFixedRate = value
        End Set
    End Property

    Public Property Discount() As Double
        Get
            Discount = mvarDiscount
        End Get
        Set(ByVal value As Double)
            mvarDiscount = value
        End Set
    End Property

    Public Property Amount() As Double
        Get
            Amount = mvarAmount
        End Get
        Set(ByVal value As Double)
            mvarAmount = value
        End Set
    End Property

    Public Property Deposit() As Double
        Get
            Deposit = mvarDeposit
        End Get
        Set(ByVal value As Double)
            mvarDeposit = value
        End Set
    End Property

    Public Property Comments() As String
        Get
            Comments = mvarComments
        End Get
        Set(ByVal value As String)
            mvarComments = value
        End Set
    End Property

    Public Property FlightNo() As String
        Get
            FlightNo = mvarFlightNo
        End Get
        Set(ByVal value As String)
            mvarFlightNo = value
        End Set
    End Property

    Public Property PrintRate() As Boolean
        Get
            PrintRate = mvarPrintRate
        End Get
        Set(ByVal value As Boolean)
            mvarPrintRate = value
        End Set
    End Property

    Public Property HouseUse() As Boolean
        Get
            HouseUse = mvarHouseUse
        End Get
        Set(ByVal value As Boolean)
            mvarHouseUse = value
        End Set
    End Property

    Public Property NoPost() As Boolean
        Get
            NoPost = mvarNoPost
        End Get
        Set(ByVal value As Boolean)
            mvarNoPost = value
        End Set
    End Property

    Public Property Comp() As Boolean
        Get
            Comp = mvarComp
        End Get
        Set(ByVal value As Boolean)
            mvarComp = value
        End Set
    End Property

    Public Property Status() As TypeStatusRoom
        Get
            Status = mvarStatus
        End Get
        Set(ByVal value As TypeStatusRoom)
            mvarStatus = value
        End Set
    End Property

    Public Property FlagType() As TypeFlag
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal value As TypeFlag)
            mvarFlagType = value
        End Set
    End Property

    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property

    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal value As Integer)
            mvarCapDo = value
        End Set
    End Property
    ''' <summary>
    ''' SaveWithID passes this field to GetServeDate just before sending it, so whatever that call
    ''' leaves in it is what gets stored.
    ''' </summary>
    Public Property TGTN() As DateTime
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal value As DateTime)
            mvarTGTN = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Reads the row for mvarID through the TableName_Load procedure. It returns False when no row
    ''' matches, and on an exception after showing the message.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim mscmd As New SqlCommand
        Try
            Dim sSQL As String
            sSQL = MyBase.TableName & "_Load"
            mscmd.CommandText = sSQL
            mscmd.Connection = Me.DBWork
            ' The procedure takes the record key as @mvarID, so ID must be set before calling.
            mscmd.Parameters.AddWithValue("@mvarID", mvarID)
            mscmd.CommandType = CommandType.StoredProcedure
            Dim mdData As SqlClient.SqlDataReader
            mdData = mscmd.ExecuteReader
            If Not GetObject(mdData) Then Return False
            mdData = Nothing
            mscmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reads the stay's key fields for mvarID, joined to its room row for the room number, room
    ''' parent and room GUID. Rows are returned only when StatusAssign is 1 and ParentMe is 0, so a
    ''' shared-guest row with a nonzero ParentMe finds nothing.
    ''' </summary>
    Public Function Load_SaveOccupied_RoomDetails() As Boolean
        Dim mscmd As New SqlCommand
        Try
            Dim sSQL As String
            sSQL = "SELECT        dbo.DATA_FOTransactRooms.ID, dbo.DATA_FOTransactRooms.ArrivalDate, dbo.DATA_FOTransactRooms.DepartureDate, dbo.DATA_FOTransactRooms.GUID, dbo.DATA_FOTransactRooms.HotelGUID, 
                         dbo.DATA_FOTransactRooms.HotelID, dbo.DATA_FOTransactRooms.Room AS RoomID, dbo.DMUC_FOPhong.So AS RoomNo, dbo.DMUC_FOPhong.Parent AS RoomParent, dbo.DMUC_FOPhong.GUID AS RoomGUID, dbo.DATA_FOTransactRooms.ParentMe, dbo.DATA_FOTransactRooms.ParentMeGuid
FROM            dbo.DMUC_FOPhong INNER JOIN
                         dbo.DATA_FOTransactRooms ON dbo.DMUC_FOPhong.ID = dbo.DATA_FOTransactRooms.Room
WHERE        (dbo.DATA_FOTransactRooms.ID = @mvarID) AND (dbo.DATA_FOTransactRooms.StatusAssign = 1) AND (dbo.DATA_FOTransactRooms.ParentMe = 0)"
            mscmd.CommandText = sSQL
            mscmd.Connection = Me.DBWork
            mscmd.Parameters.AddWithValue("@mvarID", mvarID)
            mscmd.CommandType = CommandType.Text
            Dim mdData As SqlClient.SqlDataReader
            mdData = mscmd.ExecuteReader
            ' The mapper's result is not checked. The method returns True whenever the query runs,
            ' even when the filters match no row; only an exception yields False.
            Call GetObject_SaveOcuupied_RoomDetails(mdData)
            mdData = Nothing
            mscmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Load_SaveOccupied_RoomDetails = False
        End Try
    End Function
    ''' <summary>
    ''' Loads the occupied-room details, then calls Save_RoomOccupied and returns True. If loading
    ''' returns False, the function ends without a Return and gives the Boolean default, False.
    ''' </summary>
    Public Function UpdateTable_RoomOccupied() As Boolean
        Try
            If Me.Load_SaveOccupied_RoomDetails() Then
                Call Me.Save_RoomOccupied()
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same _Load procedure and key as Load, but passes the reader to
    ''' GetObject_SaveOcuupied, so the fields it fills may differ. The mapper's False result is
    ''' returned as is, and an exception gives False after the message box.
    ''' </summary>
    Public Function Load_SaveOccupied() As Boolean
        Dim mscmd As New SqlCommand
        Try
            Dim sSQL As String
            sSQL = MyBase.TableName & "_Load"
            mscmd.CommandText = sSQL
            mscmd.Connection = Me.DBWork
            mscmd.Parameters.AddWithValue("@mvarID", mvarID)
            mscmd.CommandType = CommandType.StoredProcedure
            Dim mdData As SqlClient.SqlDataReader
            mdData = mscmd.ExecuteReader
            If Not GetObject_SaveOcuupied(mdData) Then Return False
            mdData = Nothing
            mscmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function SaveDataToOccupiedTable(ByRef DBW As SqlConnection, ByVal nID As Integer) As Boolean
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "SaveDataToOccupiedTable", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same procedure and key as Load, but maps the reader through GetObject_XuatNhapCanh.
    ''' The results follow the same pattern: the mapper's False, or False after an exception.
    ''' </summary>
    Public Function Load_XuatNhapCanh() As Boolean
        Dim mscmd As New SqlCommand
        Try
            Dim sSQL As String
            sSQL = MyBase.TableName & "_Load"
            mscmd.CommandText = sSQL
            mscmd.Connection = Me.DBWork
            mscmd.Parameters.AddWithValue("@mvarID", mvarID)
            mscmd.CommandType = CommandType.StoredProcedure
            Dim mdData As SqlClient.SqlDataReader
            mdData = mscmd.ExecuteReader
            If Not GetObject_XuatNhapCanh(mdData) Then Return False
            mdData = Nothing
            mscmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Inserts the stay under the key already in mvarID, then saves the dependents that need that
    ''' key. Returns True when every step finishes; any exception shows a message box and returns
    ''' False.
    ''' </summary>
    Public Function SaveWithID() As Boolean
        ' Save
        Dim mscmd As New SqlCommand
        Dim mstran As SqlTransaction
        Dim mRunInsert As Boolean

        mscmd.CommandText = MyBase.TableName & "_Insert"
        ' mvarID is sent as it stands, and every child save below uses it as the link. When mvarID
        ' is 0, the creator fields further down are also filled in.
        mscmd.Parameters.AddWithValue("@mvarID", (mvarID))

        ' parameters
        mscmd.Connection = Me.DBWork
        mscmd.CommandType = CommandType.StoredProcedure
        'Guid
        If mvarGUID = Guid.Empty Then
            mvarGUID = Guid.NewGuid
        End If
        mvarGuest.ParentGUID = mvarGUID

        ' DockGuid falls back to the record's own GUID when none is set.
        If mvarDockGuid = Guid.Empty Then
            mvarDockGuid = mvarGUID
        End If
        ' The guest is saved first, on the same connection, so that mvarGuest.ID exists for
        ' @mvarGuest. This save runs before the transaction begins, so a later rollback does not
        ' undo it.
        mvarGuest.DBWork = Me.DBWork
        mvarGuest.Save()
        ' A guest whose IDFix is still 0 gets its own ID as its IDFix.
        If mvarGuest.IDFix = 0 Then
            mvarGuest.UpdaIDFix(mvarGuest.ID)
        End If

        mscmd.Parameters.AddWithValue("@mvarParent", (mvarParent))
        mscmd.Parameters.AddWithValue("@mvarRoom", (mvarRoom.ID))
        mscmd.Parameters.AddWithValue("@mvarGuest", (mvarGuest.ID))
        mscmd.Parameters.AddWithValue("@mvarArrivalDate", mvarArrivalDate)
        mscmd.Parameters.AddWithValue("@mvarDepartureDate", mvarDepartureDate)
        mscmd.Parameters.AddWithValue("@mvarNights", (mvarNights))
        mscmd.Parameters.AddWithValue("@mvarAudults", (mvarAudults))
        mscmd.Parameters.AddWithValue("@mvarChilds", (mvarChilds))
        mscmd.Parameters.AddWithValue("@mvarRate", (mvarRate))
        ' A missing rate code is replaced with a new BFORateCode so that its ID can be read. The
        ' other object fields read for .ID here have no such fallback and must be set before
        ' saving: currency, room type, users, upgraded room type, payment method, package and the
        ' reservation codes.
        If mvarRateCode Is Nothing Then
            mvarRateCode = New BFORateCode
        End If
        mscmd.Parameters.AddWithValue("@mvarRateCode", (mvarRateCode.ID))
        mscmd.Parameters.AddWithValue("@mvarCurrencyUnit", (mvarCurrencyUnit.ID))
        mscmd.Parameters.AddWithValue("@mvarRoomType", (mvarRoomType.ID))
        mscmd.Parameters.AddWithValue("@mvarFixedRate", (mvarFixedRate))
        mscmd.Parameters.AddWithValue("@mvarDiscount", (mvarDiscount))
        mscmd.Parameters.AddWithValue("@mvarAmount", (mvarAmount))
        mscmd.Parameters.AddWithValue("@mvarDeposit", (mvarDeposit))
        mscmd.Parameters.AddWithValue("@mvarComments", (mvarComments))
        mscmd.Parameters.AddWithValue("@mvarFlightNo", (mvarFlightNo))
        mscmd.Parameters.AddWithValue("@mvarPrintRate", (mvarPrintRate))
        mscmd.Parameters.AddWithValue("@mvarHouseUse", (mvarHouseUse))
        mscmd.Parameters.AddWithValue("@mvarNoPost", (mvarNoPost))
        mscmd.Parameters.AddWithValue("@mvarComp", (mvarComp))
        mscmd.Parameters.AddWithValue("@mvarStatus", (mvarStatus))
        mscmd.Parameters.AddWithValue("@mvarFlagType", (mvarFlagType))
        mscmd.Parameters.AddWithValue("@mvarNguoiDung", (mvarNguoiDung.ID))
        mscmd.Parameters.AddWithValue("@mvarCapDo", (mvarCapDo))
        ' The timestamp is refreshed through GetServeDate on this connection right before it is
        ' added as a parameter.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, Me.DBWork)
        mscmd.Parameters.AddWithValue("@mvarTGTN", (mvarTGTN))
        mscmd.Parameters.AddWithValue("@mvarGroupMaster", (mvarGroupMaster))
        mscmd.Parameters.AddWithValue("@mvarBalance", (mvarBalance))

        mscmd.Parameters.AddWithValue("@mvarRoomTypeUgr", (mvarRoomTypeUgr.ID))
        mscmd.Parameters.AddWithValue("@mvarParentMe", (mvarParentMe))
        mscmd.Parameters.AddWithValue("@mvarStatusAssign", (mvarStatusAssign))
        mscmd.Parameters.AddWithValue("@mvarLIN", (mvarLIN))
        mscmd.Parameters.AddWithValue("@mvarRoomRevenue", (mvarRoomRevenue))
        mscmd.Parameters.AddWithValue("@mvarFBRevenue", (mvarFBRevenue))
        mscmd.Parameters.AddWithValue("@mvarOtherRevenue", (mvarOtherRevenue))
        mscmd.Parameters.AddWithValue("@mvarPaymentMethod", (mvarPaymentMethod.ID))

        mscmd.Parameters.AddWithValue("@mvarSpecials", (mvarSpecials))

        ' For a record whose key is 0, the current user is also sent as @mvarNguoiDung2 and
        ' mvarTGTN2 goes through GetServeDate. Otherwise the stored NguoiDung2 and TGTN2 are sent
        ' unchanged.
        If mvarID = 0 Then
            mscmd.Parameters.AddWithValue("@mvarNguoiDung2", (mvarNguoiDung.ID))
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, Me.DBWork)
        Else
            mscmd.Parameters.AddWithValue("@mvarNguoiDung2", (mvarNguoiDung2.ID))
        End If
        mscmd.Parameters.AddWithValue("@mvarTGTN2", (mvarTGTN2))
        mscmd.Parameters.AddWithValue("@mvarIsBlock", (mvarIsBlock))
        mscmd.Parameters.AddWithValue("@mvarCutOfDate", mvarCutOfDate)
        mscmd.Parameters.AddWithValue("@mvarPackage", (mvarPackage.ID))
        mscmd.Parameters.AddWithValue("@mvarArrivalPickUp", (mvarArrivalPickUp))
        mscmd.Parameters.AddWithValue("@mvarDeparturePickUp", (mvarDeparturePickUp))
        mscmd.Parameters.AddWithValue("@mvarConfirmed", (mvarConfirmed))
        mscmd.Parameters.AddWithValue("@mvarResType", (mvarResType.ID))
        mscmd.Parameters.AddWithValue("@mvarResSource", (mvarResSource.ID))
        mscmd.Parameters.AddWithValue("@mvarResMarket", (mvarResMarket.ID))
        mscmd.Parameters.AddWithValue("@mvarResSpecial", (mvarResSpecial.ID))
        mscmd.Parameters.AddWithValue("@mvarPackageCodes", (mvarPackageCodes))
        mscmd.Parameters.AddWithValue("@mvarSpecialsCodes", (mvarSpecialsCodes))
        mscmd.Parameters.AddWithValue("@mvarIsNet", (mvarIsNet))
        mscmd.Parameters.AddWithValue("@mvarOrigin", (mvarOrigin))
        mscmd.Parameters.AddWithValue("@mvarGUID", (mvarGUID))
        mscmd.Parameters.AddWithValue("@mvarParentGUID", (mvarParentGUID))
        mscmd.Parameters.AddWithValue("@mvarRateRef", (mvarRateRef))
        mscmd.Parameters.AddWithValue("@mvarExchangeRateRef", (mvarExchangeRateRef))

        mscmd.Parameters.AddWithValue("@mvarResBookBy", (mvarResBookBy))
        mscmd.Parameters.AddWithValue("@mvarResBookTel", (mvarResBookTel))
        mscmd.Parameters.AddWithValue("@mvarResBookEmail", (mvarResBookEmail))

        mscmd.Parameters.AddWithValue("@mvarHotelID", (mvarHotelID))
        mscmd.Parameters.AddWithValue("@mvarHotelGUID", (mvarHotelGUID))

        mscmd.Parameters.AddWithValue("@mvarCurrRef", (mvarCurrRef))


        mscmd.Parameters.AddWithValue("@mvarDockGuid", (mvarDockGuid))
        mscmd.Parameters.AddWithValue("@mvarIsNoBKF", (mvarIsNoBKF))

        mscmd.Parameters.AddWithValue("@mvarDoNotMove", (mvarDoNotMove))

        Try
            ' The transaction covers only the insert command and is committed at once. All the
            ' saves below run after the commit and are not part of it.
            mstran = Me.DBWork.BeginTransaction
            mscmd.Transaction = mstran
            mscmd.ExecuteNonQuery()
            mstran.Commit()

            ' This branch calls UpdateCode with ParentMe when the stay is attached to another
            ' record, and with its own ID otherwise. It then creates a group folio only when
            ' GetFirstGroupFolio returns 0 for this ID.
            If mRunInsert = False Then
                If mvarParentMe = 0 Then
                    Call UpdateCode(mvarID)
                Else
                    Call UpdateCode(mvarParentMe)
                End If
                Dim mHasGroupFolio As Integer
                mHasGroupFolio = QuaveTec.BFOGroupFolio.GetFirstGroupFolio(Me.DBWork, mvarID)
                If mHasGroupFolio = 0 Then
                    Dim mGroupFolio As New BFOGroupFolio
                    mGroupFolio.DBWork = Me.DBWork
                    mGroupFolio.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.dbioInsert
                    mGroupFolio.NguoiDung = mvarNguoiDung2
                    ' The new folio is linked by both the ID and the GUID of this stay, and it is
                    ' attributed to mvarNguoiDung2.
                    mGroupFolio.CreateGroupFolio(mvarID, mvarGUID, 6, Nothing)
                End If
            End If

            ' Audit rows are written only when mvarIsSpyAction is set. The check-in path also
            ' writes a trace row whose old and new strings hold the guest's full name and agent
            ' company, timestamped with mvarTGTN2.
            If Me.mvarIsSpyAction Then
                Dim mSpyAction As New BSHotelSercurity.BSTheoDoiHanhDong
                mSpyAction.DBWork = Me.DBWork
                mSpyAction.DataIOMethod = Me.DataIOMethod
                mSpyAction.Parent = mvarNguoiDung
                mSpyAction.ObjectID = mvarID
                If mRunInsert Then
                    'Update
                    mSpyAction.ActionID = BSHotelSercurity.BSTheoDoiHanhDong.TypeActionCodeSpy.InHouse_EditGuests
                    ' SET ACTION
                    Call SetValuesChange()
                Else
                    mSpyAction.ActionID = BSHotelSercurity.BSTheoDoiHanhDong.TypeActionCodeSpy.Reservation_CheckIn
                    Dim mTrace As New BSHotelSercurity.BSTraceInHouse With {.DBWork = Me.DBWork, .ObjectID = mvarID, .ActionCode = BSHotelSercurity.BSTraceInHouse.TypeActionCode.CheckIn}
                    mTrace.GetActionName()
                    mTrace.ActionName = mTrace.ActionName & " - Object ID: " & mvarID
                    mTrace.OldString = mvarGuest.FullName
                    mTrace.NewString = mvarGuest.AgentCompany
                    mTrace.UserName = mvarNguoiDung.UserName
                    mTrace.TGTN = mvarTGTN2
                    mTrace.Save()
                End If
                mSpyAction.TableID = 21
                ' The audit row's NgayThang goes through GetServeDate on the same connection
                ' before the row is saved.
                BSHotelSercurity.BSHSubFunctions.GetServeDate(mSpyAction.NgayThang, Me.DBWork)
                mSpyAction.Save()
            End If

            ' Each message is stamped with this record's ID before its own save, so the saved rows
            ' point at the key just inserted.
            For Each mMessage As NHFOMessage.BFOMessage In mvarColMessage
                mMessage.InHouse = mvarID
                mMessage.Save()
            Next

            ' Extra charges are linked by InHouse in the same way as the messages.
            For Each mExtraCharge As DATA_FOExtraCharge_Cls In Me.mvarColExtraCharge
                mExtraCharge.InHouse = Me.mvarID
                mExtraCharge.Save()
            Next
            '----------Update Tracer Message InHouse ID-------------------------------
            For Each mMessage As NHFOMessage.BFOTracerMessage In mvarColTracerMessage
                mMessage.InHouse = mvarID
                mMessage.Save()
            Next
            ' Shared guests become child stays: ParentMe is set to this ID, and they take the same
            ' room, connection and IO method. They are saved through Save, not SaveWithID.
            For Each HA As BFOInHouseRoom In mvarColGuestsShared
                HA.DBWork = Me.DBWork
                HA.DataIOMethod = Me.DataIOMethod
                HA.ParentMe = mvarID
                HA.Room = mvarRoom
                HA.Save()
            Next

            'save room rate details
            For Each rateDetail As DATA_FOTransactRoomsRateDetails_Cls In Me.mvarColRateDetails
                ' Rate details take this ID as their Parent and reuse the connection before
                ' saving.
                rateDetail.Parent = Me.mvarID
                rateDetail.DBWork = Me.DBWork
                rateDetail.Save()
            Next

            Return True
        Catch ex As Exception
            ' After Commit, SqlTransaction.Connection returns Nothing, so this rollback runs only
            ' when the failure happened before the commit. An error in the later saves leaves the
            ' inserted row and any children already saved in place.
            If mstran IsNot Nothing AndAlso mstran.Connection IsNot Nothing Then
                mstran.Rollback()
            End If
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Function Save_Occupied_StayOvers() As Boolean
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Save_Occupied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function Save_Arrivals_Departure() As Boolean
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Save_Occupied_Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function Save_RoomOccupied() As Boolean
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Save_Occupied_RoomsDetails", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function Save_Occupied() As Boolean
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Save_Occupied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
