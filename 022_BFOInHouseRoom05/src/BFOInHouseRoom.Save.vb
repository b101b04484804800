' Saves one in-house room record through an insert or update stored procedure, chosen by whether
' the record already has an ID, all inside one transaction scope on the shared DBWork connection.
' Before the main command it saves the car pickup and the guest, and fills in missing GUIDs, the
' agent, the hotel GUID and server timestamps. After the row exists it assigns codes, creates a
' folio for new rows and writes audit entries. It then saves messages, extra charges, tracer
' messages and shared guests under the new ID, and syncs rate details. The scope is completed only
' when every step gets through without an exception; Option Compare Text makes string comparisons
' in the file case-insensitive.
Option Compare Text

Imports BLData60.BNHEnumData
Imports IxdaLio
Imports NHFOMessage
Imports BLFOPhong05
Imports Newtonsoft.Json
Imports System.Net.Http

Partial Public Class BFOInHouseRoom
    Inherits BLData60.BNHBaseDataClass

    'Dùng đồng bộ

    Public Overrides Function Save() As Boolean
        ' Required joins the caller's ambient transaction if there is one, otherwise it starts a
        ' new one. Each save below that runs inside this block takes part in it, and nothing is
        ' committed unless Complete is reached.
        Using traWork As New System.Transactions.TransactionScope(System.Transactions.TransactionScopeOption.Required)
            Dim iCommand As SqlClient.SqlCommand
            iCommand = New SqlClient.SqlCommand
            Dim vUpdate As Boolean = False
            Dim bIsNew As Boolean = False
            ' An ID of 0 marks a record not yet in the database. The insert procedure gets @mvarID
            ' as an output parameter so the generated key can be read back, and the update
            ' procedure gets the existing ID as input. vUpdate and bIsNew keep this choice because
            ' mvarID changes once the insert runs.
            If Me.mvarID = 0 Then
                iCommand.CommandText = Me.TableName & "_Insert"
                iCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)
                iCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
                bIsNew = True
            Else
                vUpdate = True
                iCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)
                iCommand.CommandText = Me.TableName & "_Update"
            End If
            iCommand.Connection = Me.DBWork
            iCommand.CommandType = CommandType.StoredProcedure
            ' With no agent ID set, it is copied from the agent object. Any exception here is
            ' swallowed and the ID stays 0.
            If Me.mvarCompanyAgent = 0 Then
                Try
                    Me.mvarCompanyAgent = Me.mvarCompanyAgentObj.ID
                    Me.mvarCompanyAgentGUID = Me.mvarCompanyAgentObj.GUID
                Catch ex As Exception

                End Try
            End If


            'Neu da chen mot khach hang cong ty vao phong nay, thi day la cong ty do
            If Not (Me.mvarCompanyAgent = Me.mvarCompanyAgentObj.ID) Then
                ' This check runs on every save, not only when the ID was 0, so the object always
                ' wins. For example, a stored agent 5 with an agent object whose ID is 7 is saved
                ' as 7, with the object's GUID.
                Me.mvarCompanyAgent = Me.mvarCompanyAgentObj.ID
                Me.mvarCompanyAgentGUID = Me.mvarCompanyAgentObj.GUID
            End If

            ' The pickup is saved first on the same connection, and only when a pickup GUID is set
            ' and the object is loaded. Its save result is not checked.
            If Me.mvarCarPickup <> Guid.Empty AndAlso CarPickupObject IsNot Nothing Then
                CarPickupObject.DBWork = DBWork
                CarPickupObject.Save()
            End If

            ' A GUID is made before the guest save because the guest stores it as ParentGUID, and
            ' the dock GUID falls back to it. Once set, the GUID is kept on later saves.
            If Me.mvarGUID = Guid.Empty Then
                Me.mvarGUID = Guid.NewGuid
            End If

            Me.mvarGuest.ParentGUID = Me.mvarGUID

            If Me.mvarDockGuid = Guid.Empty Then
                Me.mvarDockGuid = Me.mvarGUID
            End If

            Me.mvarGuest.DBWork = Me.DBWork

            ' Returning here leaves the Using block without Complete, so the scope rolls back.
            ' Unlike the catch path, no message is shown and mvarID is left as it was.
            If Me.mvarGuest.Save = False Then Return False

            ' A checked-in room is never written as unassigned: it is switched to Assigned before
            ' the status parameters are added.
            If mvarStatus = TypeStatusRoom.CheckIn And mvarStatusAssign = TypeStatusAssign.UnAssign Then
                mvarStatusAssign = TypeStatusAssign.Assigned
            End If

            ' IDFix 0 means the guest has none yet, so it is set to the guest's own ID, which the
            ' guest save has just given it.
            If Me.mvarGuest.IDFix = 0 Then
                Me.mvarGuest.UpdaIDFix(Me.mvarGuest.ID)
            End If

            iCommand.Parameters.AddWithValue("@mvarParent", Me.mvarParent)
            iCommand.Parameters.AddWithValue("@mvarRoom", Me.mvarRoom.ID)
            iCommand.Parameters.AddWithValue("@mvarGuest", Me.mvarGuest.ID)

            iCommand.Parameters.AddWithValue("@mvarArrivalDate", Me.mvarArrivalDate)
            iCommand.Parameters.AddWithValue("@mvarDepartureDate", Me.mvarDepartureDate)
            iCommand.Parameters.AddWithValue("@mvarNights", Me.mvarNights)
            iCommand.Parameters.AddWithValue("@mvarAudults", Me.mvarAudults)
            iCommand.Parameters.AddWithValue("@mvarChilds", Me.mvarChilds)
            iCommand.Parameters.AddWithValue("@mvarRate", Me.mvarRate)

            ' A missing rate code is replaced by a new BFORateCode so that its ID can be sent
            ' instead of failing on Nothing.
            If Me.mvarRateCode Is Nothing Then
                Me.mvarRateCode = New BFORateCode
            End If

            iCommand.Parameters.AddWithValue("@mvarRateCode", Me.mvarRateCode.ID)
            iCommand.Parameters.AddWithValue("@mvarCurrencyUnit", mvarCurrencyUnit.ID)
            iCommand.Parameters.AddWithValue("@mvarRoomType", Me.mvarRoom.Loai.ID)
            iCommand.Parameters.AddWithValue("@mvarFixedRate", Me.mvarFixedRate)
            iCommand.Parameters.AddWithValue("@mvarDiscount", Me.mvarDiscount)
            iCommand.Parameters.AddWithValue("@mvarAmount", Me.mvarAmount)
            iCommand.Parameters.AddWithValue("@mvarDeposit", Me.mvarDeposit)
            iCommand.Parameters.AddWithValue("@mvarComments", Me.mvarComments)
            iCommand.Parameters.AddWithValue("@mvarFlightNo", Me.mvarFlightNo)
            iCommand.Parameters.AddWithValue("@mvarPrintRate", Me.mvarPrintRate)
            iCommand.Parameters.AddWithValue("@mvarHouseUse", Me.mvarHouseUse)
            iCommand.Parameters.AddWithValue("@mvarNoPost", Me.mvarNoPost)
            iCommand.Parameters.AddWithValue("@mvarComp", Me.mvarComp)
            iCommand.Parameters.AddWithValue("@mvarStatus", Me.mvarStatus)
            iCommand.Parameters.AddWithValue("@mvarFlagType", Me.mvarFlagType)
            iCommand.Parameters.AddWithValue("@mvarNguoiDung", Me.mvarNguoiDung.ID)
            iCommand.Parameters.AddWithValue("@mvarCapDo", Me.mvarCapDo)

            ' mvarTGTN is filled from the server date on every save, so the timestamp comes from
            ' the database rather than the client clock.
            BSHotelSercurity.BSHSubFunctions.GetServeDate(Me.mvarTGTN, Me.DBWork)

            iCommand.Parameters.AddWithValue("@mvarTGTN", Me.mvarTGTN)
            iCommand.Parameters.AddWithValue("@mvarGroupMaster", Me.mvarGroupMaster)
            iCommand.Parameters.AddWithValue("@mvarBalance", Me.mvarBalance)
            iCommand.Parameters.AddWithValue("@mvarRoomTypeUgr", Me.mvarRoomTypeUgr.ID)
            iCommand.Parameters.AddWithValue("@mvarParentMe", Me.mvarParentMe)
            iCommand.Parameters.AddWithValue("@mvarStatusAssign", Me.mvarStatusAssign)
            iCommand.Parameters.AddWithValue("@mvarLIN", Me.mvarLIN)
            iCommand.Parameters.AddWithValue("@mvarRoomRevenue", Me.mvarRoomRevenue)
            iCommand.Parameters.AddWithValue("@mvarFBRevenue", Me.mvarFBRevenue)
            iCommand.Parameters.AddWithValue("@mvarOtherRevenue", Me.mvarOtherRevenue)
            iCommand.Parameters.AddWithValue("@mvarPaymentMethod", Me.mvarPaymentMethod.ID)
            iCommand.Parameters.AddWithValue("@mvarSpecials", Me.mvarSpecials)

            ' mvarID still 0 means an insert, so the second user and timestamp are set from the
            ' current user and the server time. On update, the stored mvarNguoiDung2 and mvarTGTN2
            ' are sent back unchanged.
            If Me.mvarID = 0 Then
                iCommand.Parameters.AddWithValue("@mvarNguoiDung2", Me.mvarNguoiDung.ID)
                BSHotelSercurity.BSHSubFunctions.GetServeDate(Me.mvarTGTN2, Me.DBWork)
            Else
                iCommand.Parameters.AddWithValue("@mvarNguoiDung2", Me.mvarNguoiDung2.ID)
            End If
            iCommand.Parameters.AddWithValue("@mvarTGTN2", Me.mvarTGTN2)
            iCommand.Parameters.AddWithValue("@mvarIsBlock", Me.mvarIsBlock)
            iCommand.Parameters.AddWithValue("@mvarCutOfDate", Me.mvarCutOfDate)
            iCommand.Parameters.AddWithValue("@mvarPackage", Me.mvarPackage.ID)
            iCommand.Parameters.AddWithValue("@mvarArrivalPickUp", Me.mvarArrivalPickUp)
            iCommand.Parameters.AddWithValue("@mvarDeparturePickUp", Me.mvarDeparturePickUp)
            iCommand.Parameters.AddWithValue("@mvarConfirmed", Me.mvarConfirmed)
            iCommand.Parameters.AddWithValue("@mvarResType", Me.mvarResType.ID)
            iCommand.Parameters.AddWithValue("@mvarResSource", Me.mvarResSource.ID)
            iCommand.Parameters.AddWithValue("@mvarResMarket", Me.mvarResMarket.ID)
            iCommand.Parameters.AddWithValue("@mvarResSpecial", Me.mvarResSpecial.ID)
            iCommand.Parameters.AddWithValue("@mvarPackageCodes", Me.mvarPackageCodes)
            iCommand.Parameters.AddWithValue("@mvarSpecialsCodes", Me.mvarSpecialsCodes)
            iCommand.Parameters.AddWithValue("@mvarIsNet", Me.mvarIsNet)
            iCommand.Parameters.AddWithValue("@mvarOrigin", Me.mvarOrigin)
            iCommand.Parameters.AddWithValue("@mvarGUID", Me.mvarGUID)
            iCommand.Parameters.AddWithValue("@mvarParentGUID", Me.mvarParentGUID)

            iCommand.Parameters.AddWithValue("@mvarRateRef", Me.mvarRateRef)
            iCommand.Parameters.AddWithValue("@mvarExchangeRateRef", Me.mvarExchangeRateRef)
            iCommand.Parameters.AddWithValue("@mvarResBookBy", Me.mvarResBookBy)
            iCommand.Parameters.AddWithValue("@mvarResBookTel", Me.mvarResBookTel)
            iCommand.Parameters.AddWithValue("@mvarResBookEmail", Me.mvarResBookEmail)
            iCommand.Parameters.AddWithValue("@mvarHotelID", Me.mvarHotelID)
            ' A missing hotel GUID is looked up on the shared connection and kept on the object,
            ' so later saves skip the lookup.
            If Me.mvarHotelGUID = Guid.Empty Then
                Me.mvarHotelGUID = IxdaLio.PRIRELORDefineBaseFunction.GetHotelGUID(Me.DBWork)
            End If
            iCommand.Parameters.AddWithValue("@mvarHotelGUID", Me.mvarHotelGUID)
            iCommand.Parameters.AddWithValue("@mvarCurrRef", Me.mvarCurrRef)
            iCommand.Parameters.AddWithValue("@mvarDockGuid", Me.mvarDockGuid)
            iCommand.Parameters.AddWithValue("@mvarIsNoBKF", Me.mvarIsNoBKF)

            'Dùng đồng bộ
            iCommand.Parameters.AddWithValue("@mvarDoNotMove", Me.mvarDoNotMove)
            iCommand.Parameters.AddWithValue("@mvarSeriCall", Me.mvarSeriCall)
            iCommand.Parameters.AddWithValue("@mvarArrival", Me.mvarArrival)
            iCommand.Parameters.AddWithValue("@mvarDeparture", Me.mvarDeparture)
            iCommand.Parameters.AddWithValue("@mvarParentMeGuid", Me.mvarParentMeGUID)
            iCommand.Parameters.AddWithValue("@mvarResChanel", Me.mvarResChanel.ID)
            iCommand.Parameters.AddWithValue("@mvarFolioNum", Me.mvarFolioNum)
            iCommand.Parameters.AddWithValue("@mvarCarPickup", Me.mvarCarPickup)
            iCommand.Parameters.AddWithValue("@mvarCarPickupTime", Me.mvarCarPickupTime)
            iCommand.Parameters.AddWithValue("@mvarCompanyAgent", Me.mvarCompanyAgent)
            iCommand.Parameters.AddWithValue("@mvarCompanyAgentGUID", Me.mvarCompanyAgentGUID)

            ' An unset original parent takes the current parent. Once set, later saves keep it
            ' even if mvarParent changes.
            If Me.mvarOriginParent = Nothing Then
                Me.mvarOriginParent = Me.mvarParent
            End If

            iCommand.Parameters.AddWithValue("@mvarOriginParent", Me.mvarOriginParent)
            iCommand.Parameters.AddWithValue("@mvarIsOTA", Me.mvarIsOTA)
            iCommand.Parameters.AddWithValue("@mvarOTARoomTypeID", Me.mvarOTARoomTypeID)
            iCommand.Parameters.AddWithValue("@mvarAllotmentId", Me.mvarAllotmentId)
            iCommand.Parameters.AddWithValue("@mvarAllotmentGuid", Me.mvarAllotmentGuid)
            iCommand.Parameters.AddWithValue("@mvarOTA_Id", Me.mvarOTA_Id)
            iCommand.Parameters.AddWithValue("@mvarExtBookingRef", Me.mvarExtBookingRef)

            iCommand.Parameters.AddWithValue("@mvarSalesAgent", Me.mvarSalesAgent)
            iCommand.Parameters.AddWithValue("@mvarSalesAgentGUID", Me.mvarSalesAgentGUID)

            ' The room type GUID is read from the room object, the same source as the room type ID
            ' sent earlier, not from mvarRoomTypeUgr.
            iCommand.Parameters.AddWithValue("@mvarRoomTypeGUID", Me.mvarRoom.LoaiGuid)
            iCommand.Parameters.AddWithValue("@mvarGuestGUID", Me.mvarGuest.GUID)

            Try
                iCommand.ExecuteNonQuery()
                If Me.mvarID = 0 Then
                    ' The output parameter is read only for an insert. For example, if the
                    ' procedure assigns key 1523, mvarID becomes 1523, and every child save below
                    ' links to that value.
                    Me.mvarID = iCommand.Parameters("@mvarID").Value
                End If

                ' This block runs only for new records. UpdateCode is passed the record's own ID,
                ' or the ParentMe ID when the record is shared under another room.
                If Not vUpdate Then
                    If Me.mvarParentMe = 0 Then
                        Call UpdateCode(Me.mvarID)
                    Else
                        Call UpdateCode(Me.mvarParentMe)
                    End If
                    ' The existing folio is looked up first, so a single folio is created only
                    ' when the new ID has none.
                    Dim iGroupFolioID As Integer = QuaveTec.BFOGroupFolio.GetFirstGroupFolio(Me.DBWork, Me.mvarID)
                    If iGroupFolioID = 0 Then
                        Dim GroupFolioObj As New QuaveTec.BFOGroupFolio()
                        GroupFolioObj.DBWork = Me.DBWork
                        GroupFolioObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.INSERT
                        GroupFolioObj.NguoiDung = Me.mvarNguoiDung
                        GroupFolioObj.CreateGroupFolio(Me.mvarID, Me.mvarGUID, QuaveTec.BFOGroupFolio.enumGroupFolioType.SINGLE_FOLIO, Nothing)
                    End If
                End If

                ' The audit trail runs only when mvarIsSpyAction is set. An update logs the edit
                ' action and calls SetValuesChange. An insert logs a different action and also
                ' writes a trace entry holding the guest's name and agent company, stamped with
                ' mvarTGTN2.
                If Me.mvarIsSpyAction Then
                    Dim SpyObject As New BSHotelSercurity.BSTheoDoiHanhDong
                    SpyObject.DBWork = Me.DBWork
                    SpyObject.DataIOMethod = Me.DataIOMethod

                    SpyObject.Parent = Me.mvarNguoiDung
                    SpyObject.ObjectID = Me.mvarID

                    If vUpdate Then
                        SpyObject.ActionID = BSHotelSercurity.BSTheoDoiHanhDong.TypeAction.Liveroom_SuaDoi
                        Call SetValuesChange()
                    Else
                        SpyObject.ActionID = BSHotelSercurity.BSTheoDoiHanhDong.TypeAction.Liveroom_ThayTenKH

                        Dim vTraceObject As New BSHotelSercurity.BSTraceInHouse
                        vTraceObject.DBWork = Me.DBWork
                        vTraceObject.ObjectID = Me.mvarID
                        vTraceObject.ActionCode = 0
                        vTraceObject.GetActionName()
                        vTraceObject.ActionName &= " - Object ID: " & Me.mvarID
                        vTraceObject.OldString = Me.mvarGuest.FullName
                        vTraceObject.NewString = Me.mvarGuest.AgentCompany
                        vTraceObject.UserName = Me.mvarNguoiDung.UserName
                        vTraceObject.TGTN = Me.mvarTGTN2
                        vTraceObject.Save()
                    End If

                    SpyObject.TableID = 21
                    ' The log date comes from the server, like the record's own timestamps.
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(SpyObject.NgayThang, Me.DBWork)
                    SpyObject.Save()
                End If

                ' Child collections are saved only after the main row exists, so each one can
                ' carry mvarID. Their Save results are not checked, but an exception from any of
                ' them reaches the catch and rolls back the whole save.
                For Each iMess As BFOMessage In mvarColMessage
                    iMess.InHouse = mvarID
                    iMess.Save()
                Next

                ' Every charge gets the connection string first. Charges with a negative quantity
                ' are then skipped: they get no InHouse link and are not saved.
                For Each iCharge As DATA_FOExtraCharge_Cls In mvarColExtraCharge
                    iCharge.ConnectStringPRIRELORServer = ConnectStringToPRIRELORServer
                    If Not iCharge.SoLuong < 0 Then
                        iCharge.InHouse = mvarID
                        iCharge.NguoiDung = mvarNguoiDung
                        iCharge.Save()

                        ' After a saved charge that came from OTA the loop goes on, so the
                        ' charges after it in the collection are still saved in this call.
                        If iCharge.IsCreatedFromOTA Then
                            Continue For
                        End If
                    End If
                Next

                For Each iMess As BFOTracerMessage In mvarColTracerMessage
                    iMess.InHouse = mvarID
                    iMess.Save()
                Next

                ' Shared guests are saved by this same method in turn, inheriting connection, IO
                ' method, parent, parent GUID and room. This record becomes their ParentMe by ID
                ' and GUID, so their own UpdateCode call uses this ID. A False return from them
                ' does not stop this save.
                For Each iGuest As BFOInHouseRoom In mvarColGuestsShared
                    iGuest.DBWork = Me.DBWork
                    iGuest.DataIOMethod = Me.DataIOMethod
                    iGuest.ParentMe = Me.mvarID
                    iGuest.Parent = Me.mvarParent
                    iGuest.mvarParentGUID = Me.mvarParentGUID
                    iGuest.ParentMeGUID = Me.mvarGUID
                    iGuest.Room = Me.mvarRoom
                    iGuest.Save()

                Next

                ' Rate details sync for new records and whenever the rate or its details changed.
                ' A failed sync with blank error text is ignored. A failure with text throws,
                ' which reaches the catch and rolls back everything saved above.
                If (Me.IsChangeRate OrElse Me.IsChangeRateDetails OrElse bIsNew) Then

                    Dim _Error As String = ""
                    If Not SyncRateDetails(ConnectStringToPRIRELORServer, Me.mvarID, Me.mvarGUID,
                                           Me.mvarNguoiDung.ID, Me.mvarColRateDetails, False, _Error) Then
                        If _Error.Trim <> "" Then
                            Throw New Exception("Đồng bộ giá: " & _Error)
                        End If
                    End If

                End If
                iCommand = Nothing

                ' Complete only marks the scope for commit. When a caller's outer scope is
                ' ambient, that outer scope still decides whether anything is written.
                traWork.Complete()

                ' Disposing the scope commits, so the group cache is cleared after the commit and
                ' only on the success path.
                traWork.Dispose()
                ' The cache is keyed by mvarParent, so only the group of this record's current
                ' parent is invalidated.
                GroupSummaryCacheManager.Invalidate(Me.mvarParent)
                Return True
            Catch ex As Exception
                ' Any failure after the command is built ends up here. The user sees the message,
                ' the caller gets False, and the scope is disposed without Complete. A new row
                ' is rolled back, so its ID is cleared.
                If bIsNew Then Me.mvarID = 0
                ' The exception is not rethrown; its text is shown under the record's Title and
                ' then discarded.
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Using
    End Function

End Class
