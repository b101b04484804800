' Saves an in-house room record through an insert or update stored procedure, builds its per-night
' rate detail rows, and writes change-trace entries. Save1 saves the car pickup and the guest
' first, because the guest's ID and GUID are sent as parameters. It then runs the procedure in a
' transaction and, once the row has an ID, saves every child collection with that ID and this
' record's GUID. The two rate-detail methods fill or resize ColRateDetails before Save1 stores it.
' Option Compare Text makes the file's string comparisons case-insensitive.
Option Compare Text
Imports BLData60
Imports BNH_SECURYTY05
Imports BLKVT60
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports QuaveTec
Imports BSHotelSercurity
Imports NHFOMessage
Imports PUB05.BSSeries05
Partial Public Class BFOInHouseRoom
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Returns True only after the main row and all child saves succeed. If the guest save fails,
    ''' no procedure runs and the function ends with the Boolean default, False.
    ''' </summary>
    Public Function Save1() As Boolean
        Dim mvarComm, mvarComm2 As New SqlClient.SqlCommand
        Dim mvarTran As SqlClient.SqlTransaction
        Dim mvarIsUpdate As Boolean

        ' An ID of zero marks a new record, so the insert procedure is used and @mvarID is made an
        ' output parameter to receive the new key. Otherwise the current ID is passed in and
        ' mvarIsUpdate records the mode for the post-save steps.
        If mvarID = 0 Then
            mvarComm.CommandText = Me.TableName & "_Insert"
            mvarComm.Parameters.AddWithValue("@mvarID", mvarID)
            mvarComm.Parameters("@" & "mvarID").Direction = ParameterDirection.Output
        Else
            mvarIsUpdate = True
            mvarComm.Parameters.AddWithValue("@mvarID", mvarID)
            mvarComm.CommandText = Me.TableName & "_Update"
        End If
        mvarComm.Connection = Me.DBWork
        mvarComm.CommandType = CommandType.StoredProcedure

        ' Copies the ID and GUID from the attached company/agent object so the two scalar fields
        ' sent below match it.
        If mvarCompanyAgentObj IsNot Nothing Then
            mvarCompanyAgent = mvarCompanyAgentObj.ID
            mvarCompanyAgentGUID = mvarCompanyAgentObj.GUID
        End If
        ' The car pickup is saved on this record's connection before the main row, and only when
        ' both a pickup GUID and its object are present.
        If mvarCarPickup <> Guid.Empty AndAlso CarPickupObject IsNot Nothing Then
            CarPickupObject.DBWork = DBWork
            CarPickupObject.Save()
        End If
        ' The GUID must exist before the guest is saved, because the guest stores it as
        ' ParentGUID. DockGuid falls back to this record's own GUID.
        If mvarGUID = Guid.Empty Then
            mvarGUID = Guid.NewGuid
        End If
        mvarGuest.ParentGUID = mvarGUID
        If mvarDockGuid = Guid.Empty Then mvarDockGuid = mvarGUID
        mvarGuest.DBWork = Me.DBWork
        ' The guest is saved before any parameter is built, because its ID and GUID are sent to
        ' the procedure. A guest with IDFix 0 gets IDFix set to its own ID.
        If mvarGuest.Save Then
            If mvarGuest.IDFix = 0 Then
                mvarGuest.UpdaIDFix(mvarGuest.ID)
            End If
            mvarComm.Parameters.AddWithValue("@mvarParent", mvarParent)
            mvarComm.Parameters.AddWithValue("@mvarRoom", mvarRoom.ID)
            mvarComm.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
            mvarComm.Parameters.AddWithValue("@mvarArrivalDate", mvarArrivalDate)
            mvarComm.Parameters.AddWithValue("@mvarDepartureDate", mvarDepartureDate)
            mvarComm.Parameters.AddWithValue("@mvarNights", mvarNights)
            mvarComm.Parameters.AddWithValue("@mvarAudults", mvarAudults)
            mvarComm.Parameters.AddWithValue("@mvarChilds", mvarChilds)
            mvarComm.Parameters.AddWithValue("@mvarRate", mvarRate)
            ' A missing rate code is replaced by a new empty BFORateCode so that .ID can be read
            ' and sent.
            If mvarRateCode Is Nothing Then
                mvarRateCode = New BFORateCode
            End If
            mvarComm.Parameters.AddWithValue("@mvarRateCode", mvarRateCode.ID)
            mvarComm.Parameters.AddWithValue("@mvarCurrencyUnit", mvarCurrencyUnit.ID)
            mvarComm.Parameters.AddWithValue("@mvarRoomType", mvarRoomType.ID)
            mvarComm.Parameters.AddWithValue("@mvarFixedRate", mvarFixedRate)
            mvarComm.Parameters.AddWithValue("@mvarDiscount", mvarDiscount)
            mvarComm.Parameters.AddWithValue("@mvarAmount", mvarAmount)
            mvarComm.Parameters.AddWithValue("@mvarDeposit", mvarDeposit)
            mvarComm.Parameters.AddWithValue("@mvarComments", mvarComments)
            mvarComm.Parameters.AddWithValue("@mvarFlightNo", mvarFlightNo)
            mvarComm.Parameters.AddWithValue("@mvarPrintRate", mvarPrintRate)
            mvarComm.Parameters.AddWithValue("@mvarHouseUse", mvarHouseUse)
            mvarComm.Parameters.AddWithValue("@mvarNoPost", mvarNoPost)
            mvarComm.Parameters.AddWithValue("@mvarComp", mvarComp)
            mvarComm.Parameters.AddWithValue("@mvarStatus", mvarStatus)
            mvarComm.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
            mvarComm.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
            mvarComm.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
            ' GetServeDate receives mvarTGTN and the connection just before mvarTGTN is sent, so
            ' whatever that call sets is the value stored.
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
            mvarComm.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
            mvarComm.Parameters.AddWithValue("@mvarGroupMaster", mvarGroupMaster)
            mvarComm.Parameters.AddWithValue("@mvarBalance", mvarBalance)
            mvarComm.Parameters.AddWithValue("@mvarRoomTypeUgr", mvarRoomTypeUgr.ID)
            mvarComm.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
            mvarComm.Parameters.AddWithValue("@mvarStatusAssign", mvarStatusAssign)
            mvarComm.Parameters.AddWithValue("@mvarLIN", mvarLIN)
            mvarComm.Parameters.AddWithValue("@mvarRoomRevenue", mvarRoomRevenue)
            mvarComm.Parameters.AddWithValue("@mvarFBRevenue", mvarFBRevenue)
            mvarComm.Parameters.AddWithValue("@mvarOtherRevenue", mvarOtherRevenue)
            mvarComm.Parameters.AddWithValue("@mvarPaymentMethod", mvarPaymentMethod.ID)
            mvarComm.Parameters.AddWithValue("@mvarSpecials", mvarSpecials)
            ' On insert, the second user and timestamp are set from the current user and
            ' GetServeDate. On update, the values already held in mvarNguoiDung2 and mvarTGTN2 are
            ' sent unchanged.
            If mvarID = 0 Then
                mvarComm.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
                BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, DBWork)
            Else
                mvarComm.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
            End If
            mvarComm.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
            mvarComm.Parameters.AddWithValue("@mvarIsBlock", mvarIsBlock)
            mvarComm.Parameters.AddWithValue("@mvarCutOfDate", mvarCutOfDate)
            mvarComm.Parameters.AddWithValue("@mvarPackage", mvarPackage.ID)
            mvarComm.Parameters.AddWithValue("@mvarArrivalPickUp", mvarArrivalPickUp)
            mvarComm.Parameters.AddWithValue("@mvarDeparturePickUp", mvarDeparturePickUp)
            mvarComm.Parameters.AddWithValue("@mvarConfirmed", mvarConfirmed)
            mvarComm.Parameters.AddWithValue("@mvarResType", mvarResType.ID)
            mvarComm.Parameters.AddWithValue("@mvarResSource", mvarResSource.ID)
            mvarComm.Parameters.AddWithValue("@mvarResMarket", mvarResMarket.ID)
            mvarComm.Parameters.AddWithValue("@mvarResSpecial", mvarResSpecial.ID)
            mvarComm.Parameters.AddWithValue("@mvarPackageCodes", mvarPackageCodes)
            mvarComm.Parameters.AddWithValue("@mvarSpecialsCodes", mvarSpecialsCodes)
            mvarComm.Parameters.AddWithValue("@mvarIsNet", mvarIsNet)
            mvarComm.Parameters.AddWithValue("@mvarOrigin", mvarOrigin)
            mvarComm.Parameters.AddWithValue("@mvarGUID", mvarGUID)
            mvarComm.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
            mvarComm.Parameters.AddWithValue("@mvarRateRef", mvarRateRef)
            mvarComm.Parameters.AddWithValue("@mvarExchangeRateRef", mvarExchangeRateRef)
            mvarComm.Parameters.AddWithValue("@mvarResBookBy", mvarResBookBy)
            mvarComm.Parameters.AddWithValue("@mvarResBookTel", mvarResBookTel)
            mvarComm.Parameters.AddWithValue("@mvarResBookEmail", mvarResBookEmail)
            mvarComm.Parameters.AddWithValue("@mvarHotelID", mvarHotelID)
            ' When no hotel GUID is held, it is looked up through the connection and kept in the
            ' field, so later saves reuse it.
            If mvarHotelGUID = Guid.Empty Then
                mvarHotelGUID = IxdaLio.PRIRELORDefineBaseFunction.GetHotelGUID(DBWork)
            End If
            mvarComm.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
            mvarComm.Parameters.AddWithValue("@mvarCurrRef", mvarCurrRef)
            mvarComm.Parameters.AddWithValue("@mvarDockGuid", mvarDockGuid)
            mvarComm.Parameters.AddWithValue("@mvarIsNoBKF", mvarIsNoBKF)
            mvarComm.Parameters.AddWithValue("@mvarDoNotMove", mvarDoNotMove)
            mvarComm.Parameters.AddWithValue("@mvarSeriCall", mvarSeriCall)
            mvarComm.Parameters.AddWithValue("@mvarArrival", mvarArrival)
            mvarComm.Parameters.AddWithValue("@mvarDeparture", mvarDeparture)
            mvarComm.Parameters.AddWithValue("@mvarParentMeGuid", mvarParentMeGUID)
            mvarComm.Parameters.AddWithValue("@mvarResChanel", mvarResChanel.ID)
            mvarComm.Parameters.AddWithValue("@mvarFolioNum", mvarFolioNum)
            mvarComm.Parameters.AddWithValue("@mvarCarPickup", mvarCarPickup)
            mvarComm.Parameters.AddWithValue("@mvarCarPickupTime", mvarCarPickupTime)
            mvarComm.Parameters.AddWithValue("@mvarCompanyAgent", mvarCompanyAgent)
            mvarComm.Parameters.AddWithValue("@mvarCompanyAgentGUID", mvarCompanyAgentGUID)
            ' OriginParent is filled only when it is zero. For example, Parent 57 with
            ' OriginParent 0 sends 57, and later saves keep 57 even if Parent changes.
            If mvarOriginParent = 0 Then
                mvarOriginParent = mvarParent
            End If
            mvarComm.Parameters.AddWithValue("@mvarOriginParent", mvarOriginParent)
            mvarComm.Parameters.AddWithValue("@mvarIsOTA", mvarIsOTA)
            mvarComm.Parameters.AddWithValue("@mvarOTARoomTypeID", mvarOTARoomTypeID)
            mvarComm.Parameters.AddWithValue("@mvarAllotmentId", mvarAllotmentId)
            mvarComm.Parameters.AddWithValue("@mvarAllotmentGuid", mvarAllotmentGuid)
            mvarComm.Parameters.AddWithValue("@mvarOTA_Id", mvarOTA_Id)
            mvarComm.Parameters.AddWithValue("@mvarExtBookingRef", mvarExtBookingRef)
            mvarComm.Parameters.AddWithValue("@mvarSalesAgent", mvarSalesAgent)
            mvarComm.Parameters.AddWithValue("@mvarSalesAgentGUID", mvarSalesAgentGUID)
            ' The room type GUID is taken from the room object's LoaiGuid, not from mvarRoomType.
            mvarComm.Parameters.AddWithValue("@mvarRoomTypeGUID", mvarRoom.LoaiGuid)
            mvarComm.Parameters.AddWithValue("@mvarGuestGUID", mvarGuest.GUID)
            Try
                ' The transaction wraps only the stored procedure call. Child records below are
                ' saved after the commit.
                mvarTran = DBWork.BeginTransaction
                mvarComm.Transaction = mvarTran
                mvarComm.ExecuteNonQuery()
                ' mvarID is still zero here on insert, so the output parameter is read back into
                ' it. Every later step keys on this value.
                If mvarID = 0 Then
                    mvarID = mvarComm.Parameters("@" & "mvarID").Value
                End If
                ' After Commit, ADO.NET clears the transaction's Connection. That is why the
                ' rollback guard in the Catch skips rollback when a later child save fails.
                mvarTran.Commit()

                If mvarIsUpdate = True Then
                    Select Case True
                        Case mvarStatus = TypeStatusRoom.Cancel
                        Case mvarStatus = TypeStatusRoom.Reservation
                        Case mvarStatus = TypeStatusRoom.CheckIn
                        Case mvarStatus = TypeStatusRoom.NoShow
                    End Select
                End If
                ' New records only: UpdateCode runs on this record's ID, or on ParentMe when this
                ' is a shared-guest row. If GetFirstGroupFolio returns 0, a group folio is created
                ' with the value 6 as given.
                If mvarIsUpdate = False Then
                    If Me.mvarParentMe = 0 Then
                        UpdateCode(mvarID)
                    Else
                        UpdateCode(Me.mvarParentMe)
                    End If
                    Dim nFolioIDCurent As Integer = BFOGroupFolio.GetFirstGroupFolio(DBWork, Me.mvarID)
                    If nFolioIDCurent = 0 Then
                        Dim objGroupFolio As New BFOGroupFolio
                        objGroupFolio.DBWork = DBWork
                        objGroupFolio.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Insert
                        objGroupFolio.NguoiDung = mvarNguoiDung
                        objGroupFolio.CreateGroupFolio(mvarID, mvarGUID, 6, Nothing)
                    End If
                End If

                ' When tracking is on, an action entry is written with ActionID 13 for updates
                ' (after SetValuesChange) or 11 for inserts, and TableID 21. Inserts also write a
                ' BSTraceInHouse entry holding the guest name and agent company.
                If mvarIsSpyAction Then
                    Dim theoDoiHanhDong As New BSTheoDoiHanhDong
                    theoDoiHanhDong.DBWork = DBWork
                    theoDoiHanhDong.DataIOMethod = DataIOMethod
                    theoDoiHanhDong.Parent = Me.mvarNguoiDung
                    theoDoiHanhDong.ObjectID = mvarID
                    If mvarIsUpdate = True Then
                        theoDoiHanhDong.ActionID = 13
                        SetValuesChange()
                    Else
                        theoDoiHanhDong.ActionID = 11
                        Dim inhouseAction As New BSTraceInHouse
                        inhouseAction.DBWork = DBWork
                        inhouseAction.ObjectID = mvarID
                        inhouseAction.ActionCode = BSTraceInHouse.TypeActionCode.Error
                        ' GetActionName runs after ActionCode is set, and ActionName is read only
                        ' after that call, with the object ID appended.
                        inhouseAction.GetActionName()
                        inhouseAction.ActionName = inhouseAction.ActionName & " - Object ID: " & mvarID
                        inhouseAction.OldString = mvarGuest.FullName
                        inhouseAction.NewString = mvarGuest.AgentCompany
                        inhouseAction.UserName = mvarNguoiDung.UserName
                        inhouseAction.TGTN = mvarTGTN2
                        inhouseAction.Save()
                    End If
                    theoDoiHanhDong.TableID = 21
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(theoDoiHanhDong.NgayThang, DBWork)
                    theoDoiHanhDong.Save()
                End If
                ' Messages, extra charges and tracer messages are saved only here, after mvarID is
                ' known, because each takes it as its InHouse link.
                For Each messaEnum As BFOMessage In mvarColMessage
                    messaEnum.InHouse = mvarID
                    messaEnum.Save()
                Next

                ' An extra charge with an empty connection string inherits this object's. Charges
                ' with quantity zero or less are skipped and never saved.
                For Each ExtraCharge As DATA_FOExtraCharge_Cls In mvarColExtraCharge
                    If ExtraCharge.ConnectStringPRIRELORServer = "" Then
                        ExtraCharge.ConnectStringPRIRELORServer = ConnectStringToPRIRELORServer
                    End If
                    If ExtraCharge.SoLuong > 0 Then
                        ExtraCharge.InHouse = mvarID
                        ExtraCharge.Save()
                    End If
                Next

                For Each messaEnum As BFOTracerMessage In mvarColTracerMessage
                    messaEnum.InHouse = mvarID
                    messaEnum.Save()
                Next

                ' Each shared guest row is tied to this row through ParentMe and ParentMeGUID. It
                ' copies Parent, ParentGUID, the room, the connection and the IO method, then
                ' saves itself.
                For Each rooms As BFOInHouseRoom In mvarColGuestsShared
                    rooms.DBWork = DBWork
                    rooms.DataIOMethod = DataIOMethod
                    rooms.ParentMe = mvarID
                    rooms.Parent = mvarParent
                    rooms.mvarParentGUID = mvarParentGUID
                    rooms.ParentMeGUID = mvarGUID
                    rooms.Room = mvarRoom
                    rooms.Save()
                Next
                ' Rate details get Parent and ParentGuid here, so details created while mvarID was
                ' still zero receive the real key.
                For Each rateDetails As DATA_FOTransactRoomsRateDetails_Cls In Me.ColRateDetails
                    rateDetails.Parent = mvarID
                    rateDetails.DBWork = DBWork
                    rateDetails.ParentGuid = mvarGUID
                    rateDetails.Save()
                Next
                mvarComm = Nothing
                Return True
            Catch ex As Exception
                ' Any exception from the procedure or a child save lands here. Rollback only
                ' happens while the transaction is still open, meaning the failure came before the
                ' commit. The error is shown and False is returned.
                If mvarTran IsNot Nothing AndAlso mvarTran.Connection IsNot Nothing Then mvarTran.Rollback()
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Brings an existing ColRateDetails into line with the number of nights. It applies only to a
    ''' top-level row (ParentMe 0) whose room has Parent 0 and that already has details. Each kept
    ''' item gets NgayThu i and a date of arrival plus i−1 days.
    ''' </summary>
    Public Function CreaterateDetailsDefault_Modify() As Boolean
        Try
            If Me.mvarParentMe = 0 And Me.mvarColRateDetails.Count > 0 And mvarRoom.Parent = 0 Then
                ' The night count is the whole-day part of the stay. An arrival and departure
                ' three days apart give 3.
                Dim DateDiff As Integer = (mvarDepartureDate.Subtract(mvarArrivalDate)).Days
                ' More nights than items: each index from 1 to DateDiff is visited, a missing item
                ' is created at mvarRate, and an existing one is renumbered and redated. Its rate
                ' is reset to mvarRate only when IsChangeRate is True and IsChangeRateDetails is
                ' False.
                If DateDiff > mvarColRateDetails.Count Then

                    For i As Integer = 1 To DateDiff
                        Dim mvarItem = mvarColRateDetails(i - 1)
                        If mvarItem Is Nothing Then
                            mvarItem = New DATA_FOTransactRoomsRateDetails_Cls
                            mvarItem.DBWork = DBWork
                            mvarItem.NgayThang = Me.mvarArrivalDate.AddDays(i - 1).Date
                            mvarItem.Rate = mvarRate
                            mvarItem.Parent = mvarID
                            mvarItem.ParentGuid = mvarGUID
                            mvarItem.NgayThu = i
                            mvarItem.NguoiDung = mvarNguoiDung
                            Me.ColRateDetails.Add(mvarItem)
                        Else
                            mvarItem.NgayThang = Me.mvarArrivalDate.AddDays(i - 1).Date
                            mvarItem.NgayThu = i
                            If IsChangeRate = True Then
                                If IsChangeRateDetails = False Then
                                    mvarItem.Rate = mvarRate
                                End If
                            End If
                        End If
                    Next
                ElseIf DateDiff < mvarColRateDetails.Count Then
                    ' Fewer nights: items are removed from the end down to index DateDiff. For
                    ' example, 5 items and 3 nights delete indices 4 and 3, leaving 0 to 2. Going
                    ' backwards keeps the lower indices valid while removing.
                    For i As Integer = mvarColRateDetails.Count - 1 To DateDiff Step -1
                        mvarColRateDetails(i).Delete()
                        mvarColRateDetails.Remove(i)
                    Next
                    ' After trimming, the remaining items are renumbered, redated and given
                    ' mvarRate, but only under the same IsChangeRate / IsChangeRateDetails
                    ' condition. Otherwise they keep their numbers, dates and rates.
                    If IsChangeRate = True Then
                        If IsChangeRateDetails = False Then
                            For i As Integer = 1 To DateDiff
                                Dim mvarItem = mvarColRateDetails(i - 1)
                                If mvarItem IsNot Nothing Then
                                    mvarItem.Rate = mvarRate
                                    mvarItem.NgayThu = i
                                    mvarItem.NgayThang = Me.mvarArrivalDate.AddDays(i - 1).Date
                                End If
                            Next
                        End If
                    End If

                ElseIf DateDiff = mvarColRateDetails.Count Then
                    ' Same count: nothing is added or removed, and items are refreshed only when
                    ' the rate changed and per-night rates were not edited separately.
                    If IsChangeRate = True Then
                        If IsChangeRateDetails = False Then
                            For i As Integer = 1 To DateDiff
                                Dim mvarItem = mvarColRateDetails(i - 1)
                                If mvarItem IsNot Nothing Then
                                    mvarItem.Rate = mvarRate
                                    mvarItem.NgayThu = i
                                    mvarItem.NgayThang = Me.mvarArrivalDate.AddDays(i - 1).Date
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Builds the first set of rate details, one per night, only when the collection is empty. As
    ''' in the modify method, it applies only to a top-level row whose room has Parent 0.
    ''' </summary>
    Public Function CreateRateDetailsDefault() As Boolean
        Try
            If Me.mvarParentMe = 0 And Me.mvarColRateDetails.Count = 0 And mvarRoom.Parent = 0 Then
                ' For three nights, items dated arrival, arrival+1 and arrival+2 are added with
                ' NgayThu 1, 2 and 3, all at mvarRate. Zero or negative nights add nothing.
                Dim DateDiff As TimeSpan = mvarDepartureDate.Subtract(mvarArrivalDate)
                For i As Integer = 1 To DateDiff.Days
                    Dim mvarItem As New DATA_FOTransactRoomsRateDetails_Cls
                    mvarItem.DBWork = DBWork
                    mvarItem.NgayThang = Me.mvarArrivalDate.AddDays(i - 1).Date
                    mvarItem.Rate = mvarRate
                    ' On a new record mvarID is still 0 here, and Save1 overwrites Parent and
                    ' ParentGuid before saving each detail.
                    mvarItem.Parent = mvarID
                    mvarItem.ParentGuid = mvarGUID
                    mvarItem.NgayThu = i
                    mvarItem.NguoiDung = mvarNguoiDung
                    Me.ColRateDetails.Add(mvarItem)
                Next
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Writes one trace entry for a single change. The caller fills only the old/new pair that fits
    ''' the value type; the other pairs keep their defaults of empty string, BNH_MIN_DATE or 0.
    ''' </summary>
    Public Function WriteValueChange(ByRef nActionCode As BSTraceInHouse.TypeActionCode, _
                                     Optional ByVal sOldValue As String = "", _
                                     Optional ByVal sNewValue As String = "", _
                                     Optional ByRef dOldDate As Date = BNH_MIN_DATE, _
                                     Optional ByRef dNewDate As Date = BNH_MIN_DATE, _
                                     Optional ByRef dOldDouble As Double = 0, _
                                     Optional ByRef dNewDouble As Double = 0, _
                                     Optional ByRef iOldInterger As Integer = 0, _
                                     Optional ByRef iNewInteger As Integer = 0 _
                                     ) As Boolean
        Try
            Dim inHouseAction As New BSHotelSercurity.BSTraceInHouse
            inHouseAction.DBWork = DBWork
            inHouseAction.ObjectID = mvarID
            inHouseAction.ActionCode = nActionCode
            ' GetActionName is called after ActionCode is set, so the name it looks up matches the
            ' code passed in.
            inHouseAction.GetActionName()
            inHouseAction.OldDate = dOldDate
            inHouseAction.NewDate = dNewDate
            inHouseAction.OldString = sOldValue
            inHouseAction.NewString = sNewValue
            inHouseAction.OldDouble = dOldDouble
            inHouseAction.NewDouble = dNewDouble
            inHouseAction.OldInteger = iOldInterger
            inHouseAction.NewInteger = iNewInteger
            inHouseAction.UserName = mvarNguoiDung.UserName
            ' The entry is stamped with mvarTGTN as it stands, which is the value Save1 last set
            ' through GetServeDate, not a fresh reading.
            inHouseAction.TGTN = mvarTGTN
            inHouseAction.Save()
        Catch ex As Exception
            ' A failure is shown in a message box and does not reach the caller.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
