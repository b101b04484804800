' Saves an in-house room reservation row together with its guest, car pickup, messages, extra
' charges, shared guests and per-night rates. It also builds those per-night rate rows and copies
' them to a group. SaveWithService runs inside an ambient TransactionScope: it saves the guest
' first, calls the _Insert or _Update stored procedure chosen by mvarID, saves the children that
' need the row's ID, then hands mvarColRateDetails to the shared SyncRateDetails overload.
' GenerateRateDetailsPreview reshapes that collection in memory, so whatever it leaves there is
' what a later save sends. Both SyncRateDetails overloads pass the rates as a table-valued
' parameter to SP_TransactRooms_SyncRateDetails: one uses the caller's connection and transaction,
' the other opens its own connection outside any ambient transaction.
Option Compare Text

Imports BLDatabaseObjects60.BNHEnumData
Imports BLDatabaseObjects60.BNHNumericFunction
Imports BLDatabaseObjects60
Imports BLData60
Imports BMSData60
Imports System.Data.SqlClient
Imports TNGData60
Imports BNHF1.Forms
Imports INV.INVBaseDataClass
Imports RSKP60.RSKP60
Imports QuaveTec
Imports QuaveTec.BFOGroupFolio
Imports QuaveTec.BFOColGroupFolio
Imports IxdaLio.CHMUpLoadFile

Imports BSHotelSercurity
Imports BSHotelSercurity.BSHSubFunctions
Imports BSHotelSercurity.BSTheoDoiHanhDong
Imports BSHotelSercurity.BSTraceInHouse

Imports BHMSystemOptions.BSYSPreferenceForm
Imports IxdaLio.PRIRELORDefineBaseFunction
Imports BHD.BHDMaHoa
Imports BHD.BHDKhoa
Imports BHD.BHDNguoiDung

Imports BHD.BHDDataFlows
Imports BHD.BHDObjectsNames
Imports BHRC.BHRoomCleaning
Imports QLHD.ConnectionHotel.BNHDefines
Imports NHFOMessage
Imports NHFOMessage.BFOMessage
Imports NHFOMessage.BFOTracerMessage
Imports BCRCommonFunction.BCRLookup
Imports System.Transactions
Imports BLCustomerContacts
Imports System.Drawing.Printing
Imports BNHF1.Properties
Imports BLFOPhong.FOLoad
Imports BLRoomsStatus60
Imports BFOGuest05
Imports IxdaLio
Imports BLFOPhong

Partial Public Class BFOInHouseRoom
  Inherits BNHBaseDataClass

  ''' <summary>
  ''' Returns True only after the row, its children and the rate sync have succeeded and the scope
  ''' has been committed. An exception inside the Try is logged and returns False. A failed guest
  ''' save returns False without completing the scope, so none of the scope's writes commit.
  ''' </summary>
  Public Function SaveWithService() As Boolean
    Using scope = New TransactionScope(TransactionScopeOption.Required)
      Dim cmd As SqlCommand = New SqlCommand
      Dim updateState As Boolean
      ' A zero ID means insert. The ID parameter is made Output so the generated key can be read
      ' back after execution. updateState records the branch because mvarID is no longer zero once
      ' the insert has run.
      If mvarID = 0 Then
        cmd.CommandText = TableName & "_Insert"
        cmd.Parameters.AddWithValue("@mvarID", mvarID)
        cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        mvarGUID = Guid.NewGuid
      Else
        updateState = True
        cmd.Parameters.AddWithValue("@mvarID", mvarID)
        cmd.CommandText = TableName & "_Update"
      End If
      cmd.Connection = DBWork
      cmd.CommandType = CommandType.StoredProcedure

      'Company Guid
      If mvarCompanyAgent = 0 Then
        ' The agent ID and GUID are copied from the agent object only when no ID is set. If the
        ' object or its members throw, the error is discarded and the fields keep their current
        ' values.
        Try
          mvarCompanyAgent = mvarCompanyAgentObj.ID
          mvarCompanyAgentGUID = mvarCompanyAgentObj.GUID()
        Catch ex As Exception

        End Try
      End If
      'Pickup Car
      If mvarCarPickup <> Guid.Empty AndAlso CarPickupObject IsNot Nothing Then
        CarPickupObject.DBWork = DBWork
        CarPickupObject.Save()
      End If

      ' An update row that still has an empty GUID gets one here, so the guest's parent link and
      ' the dock GUID below never take Guid.Empty.
      If mvarGUID = Guid.Empty Then
        mvarGUID = Guid.NewGuid
      End If
      mvarGuest.ParentGUID = mvarGUID

      ' A row with no dock GUID is docked to itself.
      If mvarDockGuid = Guid.Empty Then mvarDockGuid = mvarGUID

      mvarGuest.DBWork = DBWork
      ' The guest is saved before this row because @mvarGuest and @mvarGuestGUID send its ID and
      ' GUID. On failure the function returns its default False and the scope is disposed
      ' uncompleted.
      If mvarGuest.Save = False Then

        Exit Function
      End If
      '########################################################################
      'UPDATE 29/08/2013
      If mvarStatus = TypeStatusRoom.CheckIn And mvarStatusAssign = TypeStatusAssign.UnAssign Then
        mvarStatusAssign = TypeStatusAssign.Assigned
      End If

      ' A guest whose IDFix is zero is given its own ID through UpdaIDFix before the reservation
      ' row is written.
      If mvarGuest.IDFix = 0 Then
        mvarGuest.UpdaIDFix(mvarGuest.ID)
      End If
      '################################
      cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
      cmd.Parameters.AddWithValue("@mvarRoom", mvarRoom.ID)
      cmd.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
      cmd.Parameters.AddWithValue("@mvarArrivalDate", mvarArrivalDate)
      cmd.Parameters.AddWithValue("@mvarDepartureDate", mvarDepartureDate)
      cmd.Parameters.AddWithValue("@mvarNights", mvarNights)
      cmd.Parameters.AddWithValue("@mvarAudults", mvarAudults)
      cmd.Parameters.AddWithValue("@mvarChilds", mvarChilds)
      cmd.Parameters.AddWithValue("@mvarRate", mvarRate)
      ' A placeholder rate code is created so that reading .ID does not fail when no rate code was
      ' chosen.
      If mvarRateCode Is Nothing Then mvarRateCode = New BFORateCode

      cmd.Parameters.AddWithValue("@mvarRateCode", mvarRateCode.ID)

      cmd.Parameters.AddWithValue("@mvarCurrencyUnit", mvarCurrencyUnit.ID)

      cmd.Parameters.AddWithValue("@mvarRoomType", mvarRoom.Loai.ID)
      cmd.Parameters.AddWithValue("@mvarFixedRate", mvarFixedRate)
      cmd.Parameters.AddWithValue("@mvarDiscount", mvarDiscount)
      cmd.Parameters.AddWithValue("@mvarAmount", mvarAmount)
      cmd.Parameters.AddWithValue("@mvarDeposit", mvarDeposit)
      cmd.Parameters.AddWithValue("@mvarComments", mvarComments)
      cmd.Parameters.AddWithValue("@mvarFlightNo", mvarFlightNo)
      cmd.Parameters.AddWithValue("@mvarPrintRate", mvarPrintRate)
      cmd.Parameters.AddWithValue("@mvarHouseUse", mvarHouseUse)
      cmd.Parameters.AddWithValue("@mvarNoPost", mvarNoPost)
      cmd.Parameters.AddWithValue("@mvarComp", mvarComp)
      cmd.Parameters.AddWithValue("@mvarStatus", mvarStatus)
      cmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
      cmd.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
      cmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
      ' mvarTGTN is passed through GetServeDate on this connection just before it is sent as a
      ' parameter.
      GetServeDate(mvarTGTN, DBWork)
      cmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
      cmd.Parameters.AddWithValue("@mvarGroupMaster", mvarGroupMaster)
      cmd.Parameters.AddWithValue("@mvarBalance", mvarBalance)

      cmd.Parameters.AddWithValue("@mvarRoomTypeUgr", mvarRoomTypeUgr.ID)

      cmd.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
      cmd.Parameters.AddWithValue("@mvarStatusAssign", mvarStatusAssign)
      cmd.Parameters.AddWithValue("@mvarLIN", mvarLIN)
      cmd.Parameters.AddWithValue("@mvarRoomRevenue", mvarRoomRevenue)
      cmd.Parameters.AddWithValue("@mvarFBRevenue", mvarFBRevenue)
      cmd.Parameters.AddWithValue("@mvarOtherRevenue", mvarOtherRevenue)
      cmd.Parameters.AddWithValue("@mvarPaymentMethod", mvarPaymentMethod.ID)
      cmd.Parameters.AddWithValue("@mvarSpecials", mvarSpecials)

      ' On insert, the second user is the current user and mvarTGTN2 is refreshed through
      ' GetServeDate. On update, the stored mvarNguoiDung2 is sent back unchanged.
      If mvarID = 0 Then
        cmd.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
        GetServeDate(mvarTGTN2, DBWork)
      Else
        cmd.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
      End If

      cmd.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
      cmd.Parameters.AddWithValue("@mvarIsBlock", mvarIsBlock)
      cmd.Parameters.AddWithValue("@mvarCutOfDate", mvarCutOfDate)
      cmd.Parameters.AddWithValue("@mvarPackage", mvarPackage.ID)
      cmd.Parameters.AddWithValue("@mvarArrivalPickUp", mvarArrivalPickUp)
      cmd.Parameters.AddWithValue("@mvarDeparturePickUp", mvarDeparturePickUp)
      cmd.Parameters.AddWithValue("@mvarConfirmed", mvarConfirmed)
      cmd.Parameters.AddWithValue("@mvarResType", mvarResType.ID)
      cmd.Parameters.AddWithValue("@mvarResSource", mvarResSource.ID)
      cmd.Parameters.AddWithValue("@mvarResMarket", mvarResMarket.ID)
      cmd.Parameters.AddWithValue("@mvarResSpecial", mvarResSpecial.ID)
      cmd.Parameters.AddWithValue("@mvarPackageCodes", mvarPackageCodes)
      cmd.Parameters.AddWithValue("@mvarSpecialsCodes", mvarSpecialsCodes)
      cmd.Parameters.AddWithValue("@mvarIsNet", mvarIsNet)
      cmd.Parameters.AddWithValue("@mvarOrigin", mvarOrigin)
      cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
      cmd.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)

      cmd.Parameters.AddWithValue("@mvarRateRef", mvarRateRef)
      cmd.Parameters.AddWithValue("@mvarExchangeRateRef", mvarExchangeRateRef)
      cmd.Parameters.AddWithValue("@mvarResBookBy", mvarResBookBy)
      cmd.Parameters.AddWithValue("@mvarResBookTel", mvarResBookTel)
      cmd.Parameters.AddWithValue("@mvarResBookEmail", mvarResBookEmail)

      cmd.Parameters.AddWithValue("@mvarHotelID", mvarHotelID)
      ' For a Guid, Nothing equals Guid.Empty, so the hotel GUID is looked up only when it is
      ' unset.
      If mvarHotelGUID = Nothing Then mvarHotelGUID = GetHotelGUID(DBWork)


      cmd.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
      cmd.Parameters.AddWithValue("@mvarCurrRef", mvarCurrRef)
      cmd.Parameters.AddWithValue("@mvarDockGuid", mvarDockGuid)

      cmd.Parameters.AddWithValue("@mvarIsNoBKF", mvarIsNoBKF)
      cmd.Parameters.AddWithValue("@mvarDoNotMove", mvarDoNotMove)
      cmd.Parameters.AddWithValue("@mvarSeriCall", mvarSeriCall)
      cmd.Parameters.AddWithValue("@mvarArrival", mvarArrival)
      cmd.Parameters.AddWithValue("@mvarDeparture", mvarDeparture)
      cmd.Parameters.AddWithValue("@mvarParentMeGuid", mvarParentMeGUID)

      cmd.Parameters.AddWithValue("@mvarResChanel", mvarResChanel.ID)
      cmd.Parameters.AddWithValue("@mvarFolioNum", mvarFolioNum)

      cmd.Parameters.AddWithValue("@mvarCarPickup", mvarCarPickup)
      cmd.Parameters.AddWithValue("@mvarCarPickupTime", mvarCarPickupTime)


      cmd.Parameters.AddWithValue("@mvarCompanyAgent", mvarCompanyAgent)
      cmd.Parameters.AddWithValue("@mvarCompanyAgentGUID", mvarCompanyAgentGUID)
      ' A row with no origin parent takes the current parent.
      If mvarOriginParent = 0 Then mvarOriginParent = mvarParent

      cmd.Parameters.AddWithValue("@mvarOriginParent", mvarOriginParent)

      cmd.Parameters.AddWithValue("@mvarIsOTA", mvarIsOTA)
      cmd.Parameters.AddWithValue("@mvarOTARoomTypeID", mvarOTARoomTypeID)
      cmd.Parameters.AddWithValue("@mvarAllotmentId", mvarAllotmentId)
      cmd.Parameters.AddWithValue("@mvarAllotmentGuid", mvarAllotmentGuid)
      cmd.Parameters.AddWithValue("@mvarOTA_Id", mvarOTA_Id)
      cmd.Parameters.AddWithValue("@mvarExtBookingRef", mvarExtBookingRef)
      cmd.Parameters.AddWithValue("@mvarSalesAgent", mvarSalesAgent)
      cmd.Parameters.AddWithValue("@mvarSalesAgentGUID", mvarSalesAgentGUID)
      cmd.Parameters.AddWithValue("@mvarRoomTypeGUID", mvarRoom.LoaiGuid)
      cmd.Parameters.AddWithValue("@mvarGuestGUID", mvarGuest.GUID)

      Try
        cmd.ExecuteNonQuery()
        ' After an insert, the generated key comes back through the output parameter. Everything
        ' below uses it, so it must be read before children are saved.
        If mvarID = 0 Then mvarID = cmd.Parameters("@mvarID").Value


        ' These steps run only for a new row. UpdateCode is keyed by ParentMe for a row that
        ' shares a room, and by the row's own ID otherwise.
        If updateState = False Then
          If mvarParentMe = 0 Then
            UpdateCode(mvarID)
          Else
            UpdateCode(mvarParentMe)
          End If
          Dim groupFolioID As Integer
          ' A group folio is created only when GetFirstGroupFolio finds none (returns 0) for this
          ' row.
          groupFolioID = GetFirstGroupFolio(DBWork, mvarID)

          If groupFolioID = 0 Then
            Dim objGroupFolio As New BFOGroupFolio
            objGroupFolio.DBWork = DBWork
            objGroupFolio.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.SqlDadabase
            objGroupFolio.NguoiDung = mvarNguoiDung
            objGroupFolio.CreateGroupFolio(mvarID, mvarGUID, 6, Nothing)
          End If

        End If

        Dim objTrace As BSTheoDoiHanhDong
        ' An audit entry is written only when mvarIsSpyAction is set. Updates and inserts use
        ' different ActionID values, and only updates call SetValuesChange.
        If mvarIsSpyAction Then
          objTrace = New BSTheoDoiHanhDong
          objTrace.DBWork = DBWork
          objTrace.DataIOMethod = DataIOMethod

          objTrace.Parent = mvarNguoiDung

          objTrace.ObjectID = mvarID
          If updateState = True Then
            objTrace.ActionID = 13
            SetValuesChange()
          Else
            objTrace.ActionID = 11
            ' On insert an extra BSTraceInHouse record is saved. Its action name gets the new ID
            ' appended, and it stores the guest's full name and agent company as the old and new
            ' strings.
            Dim mTrace As BSTraceInHouse = New BSTraceInHouse
            With mTrace
              .DBWork = DBWork
              .ObjectID = mvarID
              .ActionCode = BSTraceInHouse.TypeActionCode.None
              .GetActionName()
              .ActionName = .ActionName & " - Object ID: " & mvarID
              .OldString = mvarGuest.FullName
              .NewString = mvarGuest.AgentCompany
              .UserName = mvarNguoiDung.UserName
              .TGTN = mvarTGTN2
              .Save()
            End With
          End If

          objTrace.TableID = 21

          GetServeDate(objTrace.NgayThang, DBWork)
          objTrace.Save()
        End If
        ' Messages, extra charges and tracer messages are saved after the insert because each
        ' needs the ID that the insert has just produced.
        For Each objMsg As BFOMessage In mvarColMessage
          objMsg.InHouse = mvarID
          objMsg.Save()
        Next
        For Each objChg As DATA_FOExtraCharge_Cls In mvarColExtraCharge
          objChg.ConnectStringPRIRELORServer = ConnectStringToPRIRELORServer
          ' Extra charges with a negative SoLuong are neither linked nor saved.
          If objChg.SoLuong >= 0 Then
            objChg.InHouse = mvarID
            objChg.Save()
          End If
        Next
        For Each objMsg As BFOTracerMessage In mvarColTracerMessage
          objMsg.InHouse = mvarID
          objMsg.Save()
        Next
        ' Each shared guest is linked to this row through ParentMe and ParentMeGUID. It inherits
        ' the same parent, parent GUID and room, then saved with Save on this connection.
        For Each objRoom As BFOInHouseRoom In mvarColGuestsShared
          objRoom.DBWork = DBWork
          objRoom.DataIOMethod = DataIOMethod
          objRoom.ParentMe = mvarID
          objRoom.Parent = mvarParent
          objRoom.mvarParentGUID = mvarParentGUID
          objRoom.ParentMeGUID = mvarGUID
          objRoom.Room = mvarRoom


          objRoom.Save()
        Next
        Dim syncRateError As String = ""
        ' A failed sync aborts the save only when it returns a message. The shared overload
        ' returns False with an empty message for a blank connection string, so in that case the
        ' sync is skipped and the save still succeeds.
        If (SyncRateDetails(ConnectStringToPRIRELORServer, mvarID, mvarGUID, mvarNguoiDung.ID, mvarColRateDetails, False, syncRateError) = False) AndAlso (syncRateError.Trim <> "") Then

          Throw New Exception("Đồng bộ giá: " & syncRateError)

        End If

        cmd = Nothing
        ' Complete only marks the scope. The rate sync above runs under a suppressed scope, so its
        ' writes were already committed on their own.
        scope.Complete()
        ' Complete only marks the scope. Disposing the scope commits, so the cache is invalidated
        ' after the data is committed.
        scope.Dispose()
        ' The group summary cache for the parent is cleared only after a successful commit.
        GroupSummaryCacheManager.Invalidate(mvarParent)
        Return True
      Catch ex As Exception
        ' Resetting the ID after a failed insert makes the next call take the insert path again
        ' instead of updating a row that was rolled back.
        If updateState = False Then mvarID = 0
        LogError(ex, "ERROR in: SaveWithService " & ex.Message)
        Return False
      End Try

    End Using
  End Function


  ' ─────────────────────────────────────────────────────────────────────────────
  ' GenerateRateDetailsPreview
  '
  ' Sinh giá mặc định theo Rate hiện tại cho các ngày lưu trú còn thiếu giá
  ' và xóa các giá nằm ngoài phạm vi [Arrival, Departure - 1].
  ' ─────────────────────────────────────────────────────────────────────────────
  Public Sub GenerateRateDetailsPreview()
    ' Đảm bảo collection đã được khởi tạo
    If mvarColRateDetails Is Nothing Then
      ' Works only in memory. The collection is created if missing, so the method is safe to call
      ' before any rates were loaded.
      mvarColRateDetails = New DATA_FOTransactRoomsRateDetails_Col
    End If

    ' ── Xác định phạm vi ngày lưu trú ────────────────────────────────────
    Dim arr As Date = mvarArrivalDate.Date
    ' Example: arrival on the 10th and departure on the 13th gives endDate = 12th and required
    ' dates 10, 11 and 12. A same-day stay gives endDate before arrival, which is clamped so the
    ' single arrival date is still priced.
    Dim dep As Date = mvarDepartureDate.Date
    ' Phạm vi giá: [Arrival, Departure - 1] (đêm cuối không tính giá)
    Dim endDate As Date = dep.AddDays(-1)
    If endDate < arr Then endDate = arr
    ' 1. Tạo tập hợp các ngày cần có giá (Required Dates)
    Dim requiredDates As New List(Of Date)
    Dim d As Date = arr
    While d <= endDate
      requiredDates.Add(d)
      d = d.AddDays(1)
    End While
    ' 2. Xác định và XÓA các giá ngoài phạm vi (Trimming)
    Dim listToRemove As New List(Of DATA_FOTransactRoomsRateDetails_Cls)
    ' Rows are collected first and removed afterwards, because removing from the collection while
    ' enumerating it would break the For Each. Only the date part of NgayThang is compared, so
    ' times of day do not matter.
    For Each details As DATA_FOTransactRoomsRateDetails_Cls In mvarColRateDetails
      If Not requiredDates.Contains(details.NgayThang.Date) Then
        listToRemove.Add(details)
      End If
    Next
    For Each itemToRemove In listToRemove
      mvarColRateDetails.Remove(itemToRemove)
    Next
    ' 3. Điền các ngày còn thiếu giá (Filling)
    For Each d In requiredDates
      Dim exists As Boolean = False
      For Each details As DATA_FOTransactRoomsRateDetails_Cls In mvarColRateDetails
        If details.NgayThang.Date = d Then
          exists = True
          Exit For
        End If
      Next
      If Not exists Then
        Dim newDetails = New DATA_FOTransactRoomsRateDetails_Cls
        newDetails.NgayThang = d
        newDetails.Rate = mvarRate
        ' For an unsaved reservation mvarID is still 0 here. The row is linked by GUID as well.
        newDetails.Parent = mvarID
        newDetails.ParentGuid = mvarGUID
        newDetails.RateNET = mvarRate ' Mặc định RateNET = Rate
        newDetails.PackageCode = ""
        newDetails.GhiChu = ""
        newDetails.BKFCode = ""
        newDetails.PKGCode2 = ""
        mvarColRateDetails.Add(newDetails)
      End If
    Next
  End Sub

  'sync rate details
  Public Shared Function CopyRateDetailsToGroup(ByVal strConnect As String,
                                              ByVal nSourceTSRoomID As Integer,
                                              ByVal nTargetParentID As Integer,
                                              ByVal bOnlySameRoomType As Boolean,
                                              ByVal nUserID As Integer,
                                              ByRef strErrorMsg As String) As Boolean

    ' Rejects a source room or target group ID of zero or less with a message. Otherwise the copy,
    ' filtered by room type when bOnlySameRoomType is set, is done entirely by
    ' SP_TransactRooms_CopyRateDetails on a new connection.
    If nSourceTSRoomID <= 0 Or nTargetParentID <= 0 Then
      strErrorMsg = "Thông tin phòng nguồn hoặc nhóm không hợp lệ."
      Return False
    End If

    ' The connection and command are disposed by their Using blocks on every path, including the
    ' early Return True.
    Using sqlConn As New SqlClient.SqlConnection(strConnect)
      Try
        sqlConn.Open()

        Using sqlCmd As New SqlClient.SqlCommand("SP_TransactRooms_CopyRateDetails", sqlConn)
          sqlCmd.CommandType = CommandType.StoredProcedure

          sqlCmd.Parameters.AddWithValue("@SourceTSRoomID", nSourceTSRoomID)
          sqlCmd.Parameters.AddWithValue("@TargetParentID", nTargetParentID)
          sqlCmd.Parameters.AddWithValue("@OnlySameRoomType", bOnlySameRoomType)
          sqlCmd.Parameters.AddWithValue("@UserID", nUserID)

          sqlCmd.ExecuteNonQuery()
          Return True

        End Using

      Catch exSQL As SqlClient.SqlException
        strErrorMsg = "Lỗi SQL: " & exSQL.Message

        ' Frame 0 of a new StackTrace is the current method, so the log names this method. SQL
        ' errors and other errors get different message prefixes.
        Dim methodName As String = New StackTrace().GetFrame(0).GetMethod().Name
        LogError(exSQL, "ERROR in: " & methodName & " " & strErrorMsg)
        Return False
      Catch ex As Exception
        strErrorMsg = "Lỗi hệ thống: " & ex.Message
        Dim methodName As String = New StackTrace().GetFrame(0).GetMethod().Name
        LogError(ex, "ERROR in: " & methodName & " " & strErrorMsg)
        Return False
      End Try
    End Using
  End Function

  ' Function đồng bộ giá (sử dụng connection và transaction hiện tại)


  Public Function SyncRateDetails(ByVal conn As SqlClient.SqlConnection,
                               ByVal trans As SqlClient.SqlTransaction,
                               ByVal nTSRoomID As Integer,
                               ByVal gTSRoomGUID As Guid,
                               ByVal nUserID As Integer,
                               ByVal colDetails As DATA_FOTransactRoomsRateDetails_Col,
                               ByVal bIsForceReset As Boolean,
                               ByRef strErrorMsg As String) As Boolean

    ' Either a positive ID or a non-empty GUID is enough to identify the room. Only when both are
    ' missing is the call rejected.
    If nTSRoomID <= 0 AndAlso gTSRoomGUID = Guid.Empty Then
      strErrorMsg = "Thiếu thông tin phòng (ID/GUID)."
      Return False
    End If

    ' --- BẮT ĐẦU: TẠO TABLE CHO TVP ---
    Dim dtParams As New DataTable()
    ' Columns are added in the order that Rows.Add fills them, and that order must match the
    ' TVP_TransactRoomsRateDetails type on the server.
    dtParams.Columns.Add("NgayThang", GetType(Date))
    dtParams.Columns.Add("Rate", GetType(Double))
    dtParams.Columns.Add("RateNET", GetType(Double))
    dtParams.Columns.Add("PackageCode", GetType(String))
    dtParams.Columns.Add("GhiChu", GetType(String))
    dtParams.Columns.Add("NgayThu", GetType(Short))
    dtParams.Columns.Add("BKFCode", GetType(String))
    dtParams.Columns.Add("PKGCode2", GetType(String))
    ' -- in details object --
    If colDetails IsNot Nothing AndAlso colDetails.Count > 0 Then
      For Each det As DATA_FOTransactRoomsRateDetails_Cls In colDetails
        ' NgayThu is always sent as 0, whatever the detail object holds.
        dtParams.Rows.Add(
            det.NgayThang,
            det.Rate,
            det.RateNET,
            det.PackageCode,
            det.GhiChu,
            0,
            det.BKFCode,
            det.PKGCode2
        )
      Next
    End If
    ' --- KẾT THÚC: TẠO TABLE CHO TVP ---

    Try
      Using sqlCmd As New SqlClient.SqlCommand("SP_TransactRooms_SyncRateDetails", conn)
        ' When the connection has a pending local transaction, ADO.NET requires the command's
        ' Transaction to be set. The caller must therefore pass it for the command to run.
        If trans IsNot Nothing Then
          sqlCmd.Transaction = trans
        End If
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlCmd.Parameters.AddWithValue("@TSRoomID", nTSRoomID)
        ' An empty GUID is sent as DBNull, so the procedure receives no GUID and has only the ID
        ' to go on.
        If gTSRoomGUID <> Guid.Empty Then
          sqlCmd.Parameters.AddWithValue("@TSRoomGUID", gTSRoomGUID)
        Else
          sqlCmd.Parameters.AddWithValue("@TSRoomGUID", DBNull.Value)
        End If
        sqlCmd.Parameters.AddWithValue("@UserID", nUserID)
        sqlCmd.Parameters.AddWithValue("@IsForceReset", bIsForceReset)

        ' dtParams always exists here, so @Details is always sent, even as an empty table when no
        ' details were given.
        If dtParams IsNot Nothing Then
          Dim tvpParam As SqlClient.SqlParameter = sqlCmd.Parameters.AddWithValue("@Details", dtParams)
          tvpParam.SqlDbType = SqlDbType.Structured
          tvpParam.TypeName = "TVP_TransactRoomsRateDetails"
        End If

        sqlCmd.ExecuteNonQuery()
        Return True
      End Using
    Catch ex As Exception
      ' Unlike the shared overload, failures here are only reported through strErrorMsg and are
      ' not logged.
      strErrorMsg = "Lỗi Sync: " & ex.Message
      Return False
    End Try
  End Function


  'dung ket noi khac
  Public Shared Function SyncRateDetails(ByVal strConnect As String,
                                        ByVal nTSRoomID As Integer,
                                        ByVal gTSRoomGUID As Guid,
                                        ByVal nUserID As Integer,
                                        ByVal colDetails As DATA_FOTransactRoomsRateDetails_Col,
                                        ByVal bIsForceReset As Boolean,
                                        ByRef strErrorMsg As String) As Boolean


    ' Same identity rule as the instance overload. A blank connection string returns False without
    ' setting a message.
    If nTSRoomID <= 0 AndAlso gTSRoomGUID = Guid.Empty Then
      strErrorMsg = "Thiếu thông tin phòng (ID/GUID)."
      Return False
    End If
    If strConnect.Trim = "" Then Return False
    ' --- BẮT ĐẦU: TẠO TABLE CHO TVP ---
    Dim dtParams As New DataTable()
    dtParams.Columns.Add("NgayThang", GetType(Date))
    dtParams.Columns.Add("Rate", GetType(Double))
    dtParams.Columns.Add("RateNET", GetType(Double))
    dtParams.Columns.Add("PackageCode", GetType(String))
    dtParams.Columns.Add("GhiChu", GetType(String))
    dtParams.Columns.Add("NgayThu", GetType(Short))
    dtParams.Columns.Add("BKFCode", GetType(String))
    dtParams.Columns.Add("PKGCode2", GetType(String))
    ' -- in details object --
    If colDetails IsNot Nothing AndAlso colDetails.Count > 0 Then
      For Each det As DATA_FOTransactRoomsRateDetails_Cls In colDetails
        dtParams.Rows.Add(
            det.NgayThang,
            det.Rate,
            det.RateNET,
            det.PackageCode,
            det.GhiChu,
            0,
            det.BKFCode,
            det.PKGCode2
        )
      Next
    End If
    ' --- KẾT THÚC: TẠO TABLE CHO TVP ---
    Using scope As New TransactionScope(TransactionScopeOption.Suppress)
      ' The surrounding Suppress scope stops this connection from joining any ambient transaction,
      ' so the sync commits independently of the caller's TransactionScope.
      Using sqlConn As New SqlClient.SqlConnection(strConnect)
        Try
          sqlConn.Open()

          Using sqlCmd As New SqlClient.SqlCommand("SP_TransactRooms_SyncRateDetails", sqlConn)
            sqlCmd.CommandType = CommandType.StoredProcedure

            sqlCmd.Parameters.AddWithValue("@TSRoomID", nTSRoomID)
            If gTSRoomGUID <> Guid.Empty Then
              sqlCmd.Parameters.AddWithValue("@TSRoomGUID", gTSRoomGUID)
            Else
              sqlCmd.Parameters.AddWithValue("@TSRoomGUID", DBNull.Value)
            End If
            sqlCmd.Parameters.AddWithValue("@UserID", nUserID)
            ' -- Them Force ID --
            sqlCmd.Parameters.AddWithValue("@IsForceReset", bIsForceReset)
            ' -- in details object --
            If dtParams.Rows.Count > 0 Then
              ' @Details is added only when there is at least one row. For an empty or missing
              ' collection the procedure is called without it.
              Dim tvpParam As SqlClient.SqlParameter = sqlCmd.Parameters.AddWithValue("@Details", dtParams)
              tvpParam.SqlDbType = SqlDbType.Structured
              tvpParam.TypeName = "TVP_TransactRoomsRateDetails"
            End If
            sqlCmd.ExecuteNonQuery()
          End Using

          ' True means only that the procedure ran without raising an exception. SQL and other
          ' errors return False with differently prefixed messages.
          Return True

        Catch exSQL As SqlClient.SqlException
          strErrorMsg = "Lỗi SQL Sync Rate: " & exSQL.Message
          Return False
        Catch ex As Exception
          strErrorMsg = "Lỗi hệ thống Sync Rate: " & ex.Message
          Return False
        End Try
      End Using
    End Using
  End Function

End Class
