Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLData60


''' <summary>
''' Every member uses the connection set by one of the Init overloads, so Init must run first. Most
''' errors are shown in a modal message box and then swallowed, and the caller gets back Nothing,
''' False or the return type's zero value.
''' </summary>
Public Class TelviBexWebAPI
    Private SQLOpen As SqlConnection
    Private Title As String = "TelviBex WebAPI"
    Private mColAllPhong As BLFOPhong05.BFOColPhong
    ''' <summary>
    ''' This stays at 1/1/1900 until GetBussinessDate succeeds.
    ''' </summary>
    Private dBusinessDate As Date = BNH_MIN_DATE
    Private dBusinessDate_LastTime As Date
    Private mColSystemOptional As SyviVex.BLColHotelOptions

    Private mvarServerDate As Date
    Private Const TABLE_Phong As String = "DMUC_FOPhong"
    Private Const BNH_MIN_DATE As Date = #1/1/1900#

    Private Function GetServerDate() As Date
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarServerDate, SQLOpen)
        Return mvarServerDate
    End Function
    Private Function GetBussinessDate() As Date
        Try
            Dim mObj As New BFOCheckNightAuditor_WebAPI()
            mObj.DBWork = SQLOpen
            mObj.LoadLastNightRun()
            ' The business date is the day after the last night-audit run, at midnight. For
            ' example, if the last run is dated day D, rooms are judged against D+1.
            dBusinessDate = mObj.NgayThang.Date.AddDays(1)
            dBusinessDate_LastTime = mObj.DenNgay
            Return dBusinessDate
        Catch ex As Exception
            ' The failure is reported and swallowed. dBusinessDate keeps whatever value it had
            ' before, and the callers in this class ignore the returned date.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return BNH_MIN_DATE
        End Try

    End Function
    Private Function LoadLastesNight() As BFOCheckNightAuditor_WebAPI
        Dim mObj As New BFOCheckNightAuditor_WebAPI()
        mObj.DBWork = SQLOpen
        mObj.LoadLastNightRun()
        Return mObj
    End Function
    ''' <summary>
    ''' The connection is used as passed in and is not opened here. Any failure returns False
    ''' without a message.
    ''' </summary>
    Public Function Init(ByRef DBWork As SqlClient.SqlConnection) As Boolean
        Try
            SQLOpen = DBWork
            ' GetBussinessDate handles its own errors, so Init can still return True with the
            ' business date unchanged.
            GetBussinessDate()
            mColSystemOptional = New SyviVex.BLColHotelOptions
            mColSystemOptional.DBWork = SQLOpen 'gán đối tượng tích hợp database
            mColSystemOptional.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.IOM_CLASS 'thiết lập phương thức nạp dữ liệu vào đối tượng.
            mColSystemOptional.LoadAll()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function Init(ByVal sDBName As String, ByVal sServerName As String, ByVal sSQLUser As String, ByVal sSQLPassword As String) As Boolean
        Try
            SQLOpen = Nothing
            SQLOpen = New SqlClient.SqlConnection
            ' The user name is trimmed but the password is not, so leading or trailing spaces in
            ' the password are sent as they are.
            SQLOpen.ConnectionString = "user id=" & sSQLUser.Trim & "; password=" & sSQLPassword & "; initial catalog=" & sDBName & "; server=" & sServerName & ";Connection Timeout=5000000;"
            SQLOpen.Open()
            Dim cmd As SqlCommand = New SqlCommand()
            cmd.Connection = SQLOpen
            ' This round trip runs only as a check. If the server cannot answer, the exception
            ' makes Init return False before the business date or options are loaded.
            cmd.CommandText = "select getdate()"
            cmd.ExecuteNonQuery()
            GetBussinessDate()
            mColSystemOptional = New SyviVex.BLColHotelOptions
            mColSystemOptional.DBWork = SQLOpen 'gán đối tượng tích hợp database
            mColSystemOptional.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.IOM_CLASS 'thiết lập phương thức nạp dữ liệu vào đối tượng.
            mColSystemOptional.LoadAll()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Init(ByVal sConnectString As String) As Boolean
        Try
            SQLOpen = Nothing
            SQLOpen = New SqlClient.SqlConnection
            SQLOpen.ConnectionString = sConnectString
            SQLOpen.Open()
            Dim cmd As SqlCommand = New SqlCommand()
            cmd.Connection = SQLOpen
            cmd.CommandText = "select getdate()"
            cmd.ExecuteNonQuery()
            GetBussinessDate()
            mColSystemOptional = New SyviVex.BLColHotelOptions
            mColSystemOptional.DBWork = SQLOpen 'gán đối tượng tích hợp database
            mColSystemOptional.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.IOM_CLASS 'thiết lập phương thức nạp dữ liệu vào đối tượng.
            mColSystemOptional.LoadAll()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lấy danh sách tất cả các phòng.
    ''' </summary>
    Public Function GetAllRooms() As BLFOPhong05.BFOColPhongMini
        Try
            Dim mColAllRoom As New BLFOPhong05.BFOColPhongMini
            mColAllRoom.DBWork = SQLOpen
            ' This loads the same room set as GetAllRoomsAndGetStatus, but without the live status
            ' pass.
            mColAllRoom.LoadByParent(0)
            Return mColAllRoom
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Lấy danh sách tất cả các phòng và trạng thái của chúng vào thời điểm gọi.
    ''' </summary>
    ''' <param name="dRev">Giá trị tiền thuê phòng của phòng được qui định khi nhận phòng. Là giá trị trung bình của tham số ROOMRATE</param>
    ''' <param name="nStay">Số lượng phòng Stayover được qui định trong lúc nhận phòng</param>
    ''' <param name="nAct">Số lượng phòng Actual được qui định trong lúc nhận phòng</param>
    ''' <param name="nLTSG">Số lượng phòng LTSG được qui định trong lúc nhận phòng</param>
    ''' <param name="nEA">Số lượng phòng Expected Arrival được phân lưu trữ tạm trước trong lúc đặt phòng</param>
    ''' <param name="nED">Số lượng phòng Expected Departure được phân lưu trữ tạm trước trong lúc đặt phòng</param>
    ''' <param name="nEAED">Số lượng phòng Expected Arrival và Departure được phân lưu trữ tạm trước trong lúc đặt phòng</param>
    ''' <param name="nVC">Số lượng phòng Vacant chưa kiểm tra được qui định bởi buồng phòng trước trong lúc nhận phòng</param>
    ''' <param name="nVD">Số lượng phòng Vacant đã kiểm tra được qui định bởi buồng phòng trước trong lúc nhận phòng</param>
    ''' <param name="nCOMP">Số lượng phòng Complimentary được qui định trong lúc nhận phòng</param>
    ''' <param name="nHSU">Số lượng phòng House used được qui định trong lúc nhận phòng</param>
    ''' <param name="nOOO">Số lượng phòng Out of user được qui định trong lúc nhận phòng</param>
    Public Function GetAllRoomsAndGetStatus(ByRef dRev As Double, _
                                            ByRef nStay As Integer, ByRef nAct As Integer, ByRef nLTSG As Integer, _
                                            ByRef nEA As Integer, ByRef nED As Integer, ByRef nEAED As Integer, ByRef nVC As Integer, ByRef nVD As Integer, _
                                            ByRef nCOMP As Integer, ByRef nHSU As Integer, ByRef nOOO As Integer _
                                            ) As BLFOPhong05.BFOColPhongMini
        ' The counters and dRev are only ever added to, never reset, so callers must pass them in
        ' as zero. Reusing the same variables across calls adds the new totals on top of the old
        ' ones.
        Try
            Dim mColOOO As New BHSKColBlockRoomsWebAPI
            '--LẤY RA MẢNG CHỨA CÁC PHÒNG 
            Dim mColAllRoom As New BLFOPhong05.BFOColPhongMini
            mColAllRoom.DBWork = SQLOpen
            mColAllRoom.LoadByParent(0)
            '------- LẤY DANH SÁCH INHOUSE-----------
            Dim mColAllInHouse As New BFOColInHouseMini()
            mColAllInHouse.DBWork = SQLOpen
            mColAllInHouse.LoadByStatus_RoomPlan(Nothing)
            '---------------LẤY DANH SÁCH OUTOFORDER HOẶC OUTOFSERVICE------
            mColOOO = New BHSKColBlockRoomsWebAPI()
            mColOOO.DBWork = SQLOpen
            ' Blocks are looked up for dBusinessDate. If no night-audit run has loaded yet, this
            ' is still 1/1/1900.
            mColOOO.LoadByNgayThang(dBusinessDate, BHSKBlockRoomsWebAPI.TypeStatus.Block)
            '-----------------------------------------------------------------------
            ''''Lấy danh sách phòng vacant chưa khám và đã khám
            Dim mColAllRoom_VAC As BLFOPhong05.BFOColPhongMini
            mColAllRoom_VAC = New BLFOPhong05.BFOColPhongMini
            mColAllRoom_VAC.DBWork = SQLOpen
            ' Only rooms in this Clean-filtered list are treated as clean by the UpdateCell
            ' methods. Lookups into it use the room number.
            mColAllRoom_VAC.LoadBy_VC_VD(BLFOPhong05.BFOPhongMini.TypePhongSachBan.Clean)
            ''Lấy danh sách các phòng đã được tân buồng khám
            Dim mColAllRoomInspected As New BLFOPhong05.DMUC_FOPhongInspected_Coll
            mColAllRoomInspected.DBWork = SQLOpen
            mColAllRoomInspected.LoadAll()
            Dim nVaCount As Integer = 0
            Dim nOCC As Integer = 0
            '------------------------------------------------------------------------
            Dim dSer As Date = GetServerDate()
            For Each mPhong As BLFOPhong05.BFOPhongMini In mColAllRoom
                ' A room with no in-house record takes the vacant path. A room whose record is
                ' neither CheckIn nor Reservation is left alone and keeps the RoomStatus it was
                ' loaded with, so GetInfoOfPlan counts it under that status.
                Dim objRmsMini As BFOInHouseMini = mColAllInHouse.FindByRoomNumber(mPhong.So.Trim, True)
                If objRmsMini Is Nothing Then
                    UpdateCell_KHONGCOKHACH(mPhong, mPhong.So, nVaCount, mColAllRoom_VAC, mColAllRoomInspected, mColOOO)
                ElseIf objRmsMini.Status = BFOInHouseMini.TypeStatusRoom.CheckIn Then
                    UpdateCell_DANGCOKHACH(mPhong, mPhong.So, nOCC, objRmsMini, mColAllRoom_VAC, dSer, mColAllInHouse)
                ElseIf objRmsMini.Status = BFOInHouseMini.TypeStatusRoom.Reservation Then
                    Dim mSharedGuests As Integer = mColAllInHouse.CountSharedGuestsInRoom(objRmsMini.ID)
                    UpdateCell_CODATPHONG(mPhong, mPhong.So.Trim, nOCC, mSharedGuests, objRmsMini, mColAllRoom_VAC, mColAllRoomInspected)
                End If
            Next
            ' This must run after the loop. The counts are read from the RoomStatus values that
            ' the UpdateCell methods have just written.
            GetInfoOfPlan(mColAllRoom, dRev, nStay, nAct, nLTSG, nEA, nED, nEAED, nVC, nVD, nCOMP, nHSU, nOOO)
            Return mColAllRoom
        Catch ex As Exception
            ' Any failure returns Nothing. Callers must check for it before reading the collection
            ' or trusting the counters.
            Return Nothing
        End Try
    End Function

    Private Function GetInfoOfPlan(ByRef mCol As BLFOPhong05.BFOColPhongMini, ByRef dRev As Double, _
                                  ByRef nStay As Integer, ByRef nAct As Integer, ByRef nLTSG As Integer, _
                                  ByRef nEA As Integer, ByRef nED As Integer, ByRef nEAED As Integer, ByRef nVC As Integer, ByRef nVD As Integer, _
                                  ByRef nCOMP As Integer, ByRef nHSU As Integer, ByRef nOOO As Integer _
                                  ) As Boolean
        ' Each room lands in at most one counter. Revenue counts only checked-in, stayover,
        ' long-stay and extended rooms, so comp and house-use rooms add nothing to dRev.
        ' VACANT_INSPECTED is counted with the cleaned-ready rooms in nVC.
        ' For example, three stayover rooms at rates 100, 120 and 80 add 300 to dRev.
        For Each mPhong As BLFOPhong05.BFOPhongMini In mCol
            Select Case mPhong.RoomStatus
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.ROOMCOMP
                    nCOMP += 1
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.HOUSEUSE
                    nHSU += 1
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCCHECKIN
                    nAct += 1
                    dRev += mPhong.RoomRate
                ' Three different statuses all count as expected arrivals: reserved rooms, whether
                ' clean or dirty, and vacant rooms that are cleaned but not ready.
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_CLEANED_AFC
                    nEA += 1
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCDEPAR_RESER
                    nED += 1
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCDEPAR_RESER_LSTY
                    nEAED += 1
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCLSTY
                    nLTSG += 1
                    dRev += mPhong.RoomRate
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCSTY
                    nStay += 1
                    dRev += mPhong.RoomRate
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCEXTEND
                    nStay += 1
                    dRev += mPhong.RoomRate
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_CLEANED_READY_AVABLE, BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_INSPECTED
                    nVC += 1
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_DIRTY_AFC
                    nEA += 1
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_UNCLEANED
                    nVD += 1
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_CLEANED_NO_READY
                    nEA += 1
                Case BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OutOFORDER
                    nOOO += 1
            End Select
        Next

    End Function

    ''' <summary>
    '''  Thực hiện cập nhật thuộc tính trạng thái cho đối với phòng đang có trong list ở trạng thái đặt phòng
    ''' </summary>
    ''' <param name="objRmsMini">Mảng chứa thông tin của 1 phòng</param>
    ''' <param name="sSoPhong">Số phòng đang xử lý</param>
    ''' <param name="nOCC">Giá trị trả về cộng dồn số phòng thực tế</param>
    ''' <param name="mObj">Đối tượng chưa dữ liệu phòng in house của phòng cần cập nhật trang thái</param>
    ''' <param name="mColVC">Đối tượng chứa dữ liệu mảng chứa trạng thai phòng vacant (sạch, bẩn...)</param>
    Private Sub UpdateCell_CODATPHONG(ByRef objRmsMini As BLFOPhong05.BFOPhongMini, ByVal sSoPhong As String, ByRef nOCC As Integer, ByVal nSharedGuests As Integer, ByRef mObj As BFOInHouseMini, ByRef mColVC As BLFOPhong05.BFOColPhongMini, ByRef mColInspected As BLFOPhong05.DMUC_FOPhongInspected_Coll)
        Try
            nOCC += 1
            nSharedGuests += 1
            objRmsMini.RoomRate = mObj.Rate
            ' A reserved room always gets this status, whether it is clean or not. The clean/dirty
            ' difference shows only in SachBan, and only the dirty case sets SachBan here. A room
            ' found in the clean list keeps the SachBan it was loaded with, and only its Inspected
            ' flag is set.
            objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_CLEANED_AFC
            Dim mPhong As BLFOPhong05.BFOPhongMini = mColVC.FindBySo(sSoPhong)
            If mPhong Is Nothing OrElse mPhong.ID = 0 Then
                objRmsMini.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.Dirty
            Else
                Dim objCls As BLFOPhong05.DMUC_FOPhongInspected_Cls = mColInspected.FindByRoomNo(sSoPhong)
                ' Only an inspection record with Status 1 counts as inspected. A missing record
                ' counts as not inspected.
                If Not objCls Is Nothing AndAlso objCls.Status = 1 Then
                    objRmsMini.Inspected = BLFOPhong05.BFOPhongMini.TypeInspected.Inspected
                Else
                    objRmsMini.Inspected = BLFOPhong05.BFOPhongMini.TypeInspected.NotInspected
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "WebAPI: EA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    '''  Thực hiện cập nhật thuộc tính trạng thái cho đối với phòng đang có trong list ở trạng thái checkin
    ''' </summary>
    ''' <param name="objRmsMini">Mảng chứa thông tin của 1 phòng</param>
    ''' <param name="sSoPhong">Số phòng đang xử lý</param>
    ''' <param name="nOCC">Giá trị trả về cộng dồn số phòng thực tế</param>
    ''' <param name="mObj">Đối tượng chưa dữ liệu phòng in house của phòng cần cập nhật trang thái</param>
    ''' <param name="mColVC">Đối tượng chứa dữ liệu mảng chứa trạng thai phòng vacant (sạch, bẩn...)</param>
    Private Sub UpdateCell_DANGCOKHACH(ByRef objRmsMini As BLFOPhong05.BFOPhongMini, ByVal sSoPhong As String, ByRef nOCC As Integer, ByRef mObj As BFOInHouseMini, ByRef mColVC As BLFOPhong05.BFOColPhongMini, ByVal dSer As Date, ByRef mColAllGuestsOfPlan As BFOColInHouseMini)
        Try
            nOCC += 1
            objRmsMini.RoomRate = mObj.Rate
            ' This compares only the day of arrival with the business date. Any other arrival
            ' goes on to the departure checks below.
            If mObj.ArrivalDate.Date = dBusinessDate Then
                If mObj.ArrivalDate.Date = mObj.DepartureDate.Date Then
                    objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCDEPAR_RESER
                Else
                    ' Select Case True takes the first case that is true, so a stay flagged both
                    ' Comp and HouseUse is reported as comp.
                    Select Case True
                        Case mObj.Comp
                            objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.ROOMCOMP
                        Case mObj.HouseUse
                            objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.HOUSEUSE
                        Case Else
                            objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCCHECKIN
                    End Select
                End If
            Else
                ' For a guest leaving on the business date, another reservation assigned to the
                ' same room makes this an arrival-and-departure room. Otherwise it is a plain
                ' expected departure.
                If mObj.DepartureDate.Date = dBusinessDate Then
                    Dim mFindRoom As BFOInHouseMini = New BFOInHouseMini
                    mFindRoom = mColAllGuestsOfPlan.FindByRoomNumber_StatusAssign(sSoPhong, BFOInHouseRoom.TypeStatusAssign.Assigned, BFOInHouseMini.TypeStatusRoom.Reservation)
                    If mFindRoom Is Nothing Then
                        objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCDEPAR_RESER
                    Else
                        objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCDEPAR_RESER_LSTY
                    End If
                Else
                    If mObj.ArrivalDate.Date = mObj.DepartureDate.Date Then
                        objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCDEPAR_RESER
                    Else
                        Select Case True
                            Case mObj.Comp
                                objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.ROOMCOMP
                            Case mObj.HouseUse
                                objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.HOUSEUSE
                            Case Else

                                Dim nOptionSTY As Integer = 0
                                Try
                                    ' If the option at index 4 cannot be read, it is treated as 0,
                                    ' which turns off the long-stay split.
                                    nOptionSTY = mColSystemOptional.Item(4).GiaTri
                                Catch ex As Exception
                                    nOptionSTY = 0
                                End Try

                                If nOptionSTY > 0 Then
                                    ' Nights are counted on whole dates. For example, arrival on
                                    ' day D with departure on D+3 gives 3, which is long stay;
                                    ' departure on D+2 gives 2, which is stayover.
                                    If mObj.DepartureDate.Date.Subtract(mObj.ArrivalDate.Date).Days >= 3 Then
                                        objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCLSTY
                                    Else
                                        objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCSTY
                                    End If
                                Else
                                    objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCSTY
                                End If
                        End Select
                    End If
                End If
            End If

            Dim nSharedGuests As Integer = mColAllGuestsOfPlan.CountSharedGuestsInRoom(mObj.ID) + 1
            '----------------------------------------------------Xét luồng làm việc của buồng phòng---------------------------------------------------------------------------
            Dim nHourOfDAYUSE As Integer = 0
            Try
                ' If the option at index 56 cannot be read, the hour defaults to 12.
                nHourOfDAYUSE = mColSystemOptional.Item(56).GiaTri
            Catch ex As Exception
                nHourOfDAYUSE = 12
            End Try
            '--------Tìm phòng mà buồng phòng đã qui định-----------'
            Dim mPhong As BLFOPhong05.BFOPhongMini = mColVC.FindBySo(sSoPhong)
            If mPhong Is Nothing OrElse mPhong.ID = 0 Then
                '-----------Nếu như phòng này không phải là phòng mà buồng phòng qui định làm thì kiểm tra xem phòng này có phải là phòng day use không---------'
                If objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCDEPAR_RESER Then
                    If mObj.DepartureDate.Hour > nHourOfDAYUSE Then '--Nếu như là phòng day use thì không xét gì
                    End If
                End If
            Else
                '----------------------------Xét theo quy định của buồng phòng-----------------------------'
                If objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OCCDEPAR_RESER AndAlso mObj.DepartureDate.Hour > nHourOfDAYUSE Then
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "WebAPI: Occupied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    '''  Thực hiện cập nhật thuộc tính trạng thái cho đối với phòg đang trống
    ''' </summary>
    ''' <param name="objRmsMini">Mảng chứa thông tin của 1 phòng</param>
    ''' <param name="sSoPhong">Số phòng đang xử lý</param>
    ''' <param name="nVacant">Giá trị trả về cộng dồn số phòng Vacant (Sạch, bẩn, ...) chưa được buồng phòng quy định</param>
    ''' <param name="mColVC">Đối tượng chứa dữ liệu mảng chứa trạng thai phòng vacant (sạch, bẩn...)</param>
    ''' <param name="mColInspected">Đối tượng chứa dach sách đã kiểm tra của phòng hiện tại</param>
    ''' <param name="mColOOO">Đối tượng chứa danh sách phòng bị hư hỏng trong ngày</param>
    Private Sub UpdateCell_KHONGCOKHACH(ByRef objRmsMini As BLFOPhong05.BFOPhongMini, ByVal sSoPhong As String, ByRef nVacant As Integer, _
                                        ByRef mColVC As BLFOPhong05.BFOColPhongMini, ByRef mColInspected As BLFOPhong05.DMUC_FOPhongInspected_Coll, ByVal mColOOO As BHSKColBlockRoomsWebAPI)
        Try
            If Not objRmsMini Is Nothing Then
                ' This counts every room without an in-house record, including blocked rooms.
                nVacant += 1
                Dim mPhong As BLFOPhong05.BFOPhongMini = mColVC.FindBySo(sSoPhong)

                Dim mOOO As New BHSKBlockRoomsWebAPI
                mOOO = mColOOO.FindByRoomNo(sSoPhong.Trim)
                ' A block for the business date takes priority over cleanliness, so a blocked room
                ' is reported out of order even if it is in the clean list.
                If Not mOOO Is Nothing AndAlso mOOO.ID > 0 Then
                    objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.OutOFORDER
                Else
                    ' Membership in the Clean-filtered list loaded by the caller is the only test
                    ' of cleanliness. A room that is absent from that list is reported uncleaned.
                    If mPhong Is Nothing OrElse mPhong.ID = 0 Then
                        objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_UNCLEANED
                    Else
                        objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_CLEANED_READY_AVABLE
                        Dim mFindRoomInspected As BLFOPhong05.DMUC_FOPhongInspected_Cls = mColInspected.FindByRoomNo(sSoPhong)
                        If Not mFindRoomInspected Is Nothing Then
                            ' A record with any Status other than 1 leaves the room at
                            ' cleaned-ready. The room becomes VACANT_INSPECTED only when Status is
                            ' 1.
                            If mFindRoomInspected.Status = 1 Then
                                objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_INSPECTED
                            End If
                        Else
                            objRmsMini.RoomStatus = BLFOPhong05.PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus.VACANT_CLEANED_READY_AVABLE
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Vacant", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Trả về giá trị toàn bộ các phòng của khách sạn
    ''' </summary>
    Public Function GetAllRooms_Full() As BLFOPhong05.BFOColPhong
        Try
            ' The loaded rooms are cached in mColAllPhong for HouseStatus_GetTotalRooms. If
            ' LoadAll fails, the field still holds the new, possibly partial collection.
            mColAllPhong = New BLFOPhong05.BFOColPhong(TABLE_Phong)
            mColAllPhong.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.IOM_CLASS 'thiết lập phương thức nạp dữ liệu vào đối tượng
            mColAllPhong.DBWork = SQLOpen 'Đối tượng chứa kết nối cơ sở dữ liệu
            mColAllPhong.Title = "Danh mục phòng"
            mColAllPhong.LoadAll()
            Return mColAllPhong
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Trả về giá trị tất cả các phòng đang có khách.
    ''' </summary>
    Public Function GetAllInHouseMini() As BFOColInHouseMini
        Try
            Dim mColInHouse As New BFOColInHouseMini
            mColInHouse.DBWork = SQLOpen
            mColInHouse.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.IOM_CLASS
            mColInHouse.LoadByStatus(BFOInHouseMini.TypeStatusRoom.CheckIn, Nothing)
            Return mColInHouse
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
    Public Function Get_InHouse_ByRoom(ByVal sRoomNo As String) As BFOInHouseMini
        Try
            'check xem có in house không
            Dim mInHouse As New BFOInHouseMini
            mInHouse.DBWork = SQLOpen
            ' A checked-in stay wins. A reservation is tried only when the check-in lookup leaves
            ' ID at 0.
            mInHouse.LoadByRoom(sRoomNo, BFOInHouseRoom.TypeStatusRoom.CheckIn)
            If mInHouse.ID > 0 Then
                Return mInHouse
            Else
                ' The business date is refreshed first, so the reservation lookup uses the latest
                ' night-audit run. This also changes dBusinessDate for every later HouseStatus
                ' call.
                GetBussinessDate()
                mInHouse = New BFOInHouseMini
                mInHouse.DBWork = SQLOpen
                mInHouse.LoadByRoomAssigned(sRoomNo, BFOInHouseRoom.TypeStatusRoom.Reservation, dBusinessDate)
                If mInHouse.ID > 0 Then
                    Return mInHouse
                Else
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
    Public Function SetTrangThaiPhong_SachBan(ByVal nIDRoom As Integer, ByVal nTrangThai As BLFOPhong05.BFOPhong.TypePhongSachBan) As Boolean
        Dim cmd As New SqlCommand
        cmd.Parameters.AddWithValue("@mvarID", nIDRoom)
        cmd.Parameters.AddWithValue("@mvarTrangThai", nTrangThai)
        cmd.CommandText = "DMUC_FOPhong_UpdateTrangThaiPhongSachBan"
        cmd.Connection = SQLOpen
        cmd.CommandType = CommandType.StoredProcedure
        Try
            ' ExecuteNonQuery does not fail when no row matches, so True means the call ran, not
            ' that a room changed. Any failure shows a message and returns False.
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
        Return False
    End Function
    Public Function SetTrangThaiPhong_SachBan(ByVal sRoomNo As String, ByVal nTrangThai As BLFOPhong05.BFOPhong.TypePhongSachBan) As Boolean
        Dim cmd As New SqlCommand
        cmd.Parameters.AddWithValue("@mvarSoPhong", sRoomNo)
        cmd.Parameters.AddWithValue("@mvarTrangThai", nTrangThai)
        cmd.CommandText = "DMUC_FOPhong_UpdateTrangThaiPhongSachBanTheoSo"
        cmd.Connection = SQLOpen
        cmd.CommandType = CommandType.StoredProcedure
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
        Return False
    End Function
    Public Function SetTrangThaiPhong_CoKhachKhongKhach(ByVal nIDRoom As Integer, ByVal nTrangThai As BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach) As Boolean
        Dim cmd As New SqlCommand
        cmd.Parameters.AddWithValue("@mvarID", nIDRoom)
        cmd.Parameters.AddWithValue("@mvarTrangThai", nTrangThai)
        cmd.CommandText = "DMUC_FOPhong_UpdateTrangThai"
        cmd.Connection = SQLOpen
        cmd.CommandType = CommandType.StoredProcedure
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
        Return False
    End Function
    Public Function SetTrangThaiPhong_CoKhachKhongKhach(ByVal sRoomNo As String, ByVal nTrangThai As BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach) As Boolean
        Dim cmd As New SqlCommand
        cmd.Parameters.AddWithValue("@mvarSoPhong", sRoomNo)
        cmd.Parameters.AddWithValue("@mvarTrangThai", nTrangThai)
        cmd.CommandText = "DMUC_FOPhong_UpdateTrangThaiTheoSo"
        cmd.Connection = SQLOpen
        cmd.CommandType = CommandType.StoredProcedure
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
        Return False
    End Function
    Public Function SetTrangThaiPhong_DaKiemTra(ByVal sRoomNo As String, ByVal nType As BLFOPhong05.BFOPhong.TypeInspected) As Boolean
        Dim cmd As New SqlCommand
        ' The inspected value is written into the SQL as the enum's integer, and the room number
        ' goes in as a parameter. A Nothing room number is sent as an empty string, not DBNull.
        cmd.CommandText = "Update DMUC_FOPhong SET Inspected=" & CInt(nType) & " where SO=@SO"
        cmd.Parameters.AddWithValue("@SO", If(sRoomNo, ""))
        cmd.Connection = SQLOpen
        cmd.CommandType = CommandType.Text
        Try
            ' If this fails, the function reaches its end without a Return and yields False.
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    Public Function SetTrangThaiPhong_DaKiemTra(ByVal nIDRoom As Integer, ByVal nType As BLFOPhong05.BFOPhong.TypeInspected) As Boolean
        Dim cmd As New SqlCommand
        ' The room ID is concatenated from an Integer, so only digits reach the SQL.
        cmd.CommandText = "Update DMUC_FOPhong SET Inspected=" & CInt(nType) & " where ID=" & nIDRoom
        cmd.Connection = SQLOpen
        cmd.CommandType = CommandType.Text
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    Public Function GetTrangThaiPhong_DaKiemTra(ByVal sRms As String) As BLFOPhong05.BFOPhong.TypeInspected
        Try
            Dim cmd As New SqlCommand
            Dim s As String = "Select Inspected FROM DMUC_FOPhong where SO=@SO"
            cmd.CommandText = s
            cmd.Parameters.AddWithValue("@SO", If(sRms, ""))
            cmd.Connection = SQLOpen
            cmd.CommandType = CommandType.Text
            ' ExecuteScalar returns Nothing when no row matches, and CInt of Nothing is 0, so an
            ' unknown room reads as not inspected. A DBNull value makes CInt throw instead; the
            ' error is shown and the result is the enum's zero value.
            If CInt(cmd.ExecuteScalar) > 0 Then
                Return BLFOPhong05.BFOPhong.TypeInspected.Inspected
            Else
                Return BLFOPhong05.BFOPhong.TypeInspected.NotInspected
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function GetTrangThaiPhong_SachBan(ByVal sRoomNo As String) As BLFOPhong05.BFOPhongMini.TypePhongSachBan
        Try
            Dim cmd As New SqlCommand
            Dim s As String = "select Nhom FROM DMUC_FOPhong where SO=@SO"
            cmd.CommandText = s
            cmd.Parameters.AddWithValue("@SO", If(sRoomNo, ""))
            cmd.Connection = SQLOpen
            cmd.CommandType = CommandType.Text
            ' This reads the Nhom column. Any positive value counts as dirty, and a missing row
            ' counts as clean.
            If CInt(cmd.ExecuteScalar) > 0 Then
                Return BLFOPhong05.BFOPhongMini.TypePhongSachBan.Dirty
            Else
                Return BLFOPhong05.BFOPhongMini.TypePhongSachBan.Clean
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function GetTrangThaiPhong_CoKhach(ByVal sRoomNo As String) As BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach
        Try
            Dim cmd As New SqlCommand
            Dim s As String = "DMUC_FOPhong_GetTrangThai"
            cmd.CommandText = s
            cmd.Connection = SQLOpen
            cmd.Parameters.AddWithValue("@mvarSo", sRoomNo)
            cmd.CommandType = CommandType.StoredProcedure
            ' Any positive scalar counts as having a guest. No row counts as no guest.
            If CInt(cmd.ExecuteScalar) > 0 Then
                Return BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.HasGuest
            Else
                Return BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.NoGuest
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function KiemTraTrangThaiPhongHienTai(ByVal sRoomNo As String) As BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach
        Try
            Dim cmd As New SqlCommand
            Dim s As String = "DATA_FOTransactRooms_CheckStatusCurrent"
            cmd.CommandText = s
            cmd.Connection = SQLOpen
            cmd.Parameters.AddWithValue("@mvarSo", sRoomNo)
            cmd.CommandType = CommandType.StoredProcedure
            If CInt(cmd.ExecuteScalar) > 0 Then
                Return BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach.HasGuest
            Else
                Return BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach.NoGuest
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function HouseStatus_GetTotalRooms(ByRef nTotalRoom As Integer, ByRef nOOO As Integer, ByRef nOOS As Integer, ByRef nRoomForSell As Integer) As Integer
        Try
            ' The cache is reloaded only when it is missing or empty. Rooms added after the first
            ' load are not seen until then.
            If mColAllPhong Is Nothing Then
                GetAllRooms_Full()
            End If

            If mColAllPhong.Count = 0 Then
                GetAllRooms_Full()
            End If
            ' The results come back only through the ByRef arguments.
            nTotalRoom = mColAllPhong.CountRoomReal
            nOOO = mColAllPhong.CountRoomByTinhTrang(3)
            ' The rooms for sale exclude only the status-3 count. The status-4 count is reported
            ' but not subtracted. For example, 100 rooms with 5 at status 3 and 2 at status 4 give
            ' 95 for sale.
            nRoomForSell = nTotalRoom - nOOO
            nOOS = mColAllPhong.CountRoomByTinhTrang(4)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function HouseStatus_CountOCC() As Integer
        Return BFOInHouseRoom.CountRoomOCC(SQLOpen)
    End Function
    Public Function HouseStatus_Count_ExpectedDeparture() As Integer
        ' The window runs from 00:00:00 to 23:59:59 on dBusinessDate, which is not refreshed here.
        ' It reflects the last Init or Get_InHouse_ByRoom call.
        Return BFOInHouseRoom.CountDeparturesRoomsByDateExpected(SQLOpen, dBusinessDate.Date, dBusinessDate.Date.Add(New TimeSpan(23, 59, 59)))
    End Function
    Public Function HouseStatus_Count_ActualDeparture() As Integer
        Return BFOInHouseRoom.CountDeparturesRoomsByDateActure(SQLOpen, dBusinessDate.Date, dBusinessDate.Date.Add(New TimeSpan(23, 59, 59)))
    End Function
    Public Function HouseStatus_Count_ExpedtedArrival() As Integer
        Return BFOInHouseRoom.CountArrivalRoomsByDateExpected(SQLOpen, dBusinessDate.Date, dBusinessDate.Date.Add(New TimeSpan(23, 59, 59)))
    End Function
    Public Function HouseStatus_Count_ActualArrival() As Integer
        Return BFOInHouseRoom.CountArrivalRoomsByDateActure(SQLOpen, dBusinessDate.Date, dBusinessDate.Date.Add(New TimeSpan(23, 59, 59)))
    End Function
    Public Function HouseStatus_Count_DayUseRoom() As Integer
        ' Day-use rooms are counted by the server's date, not the business date. The two can
        ' differ when the night audit has not yet moved the business date forward.
        GetServerDate()
        Return BFOInHouseRoom.CountDayUseRooms(SQLOpen, mvarServerDate.Date)
    End Function
    Public Function HouseStatus_Count_ExtendesStayRooms() As Integer
        GetServerDate()
        Dim mNightRun As New BFOCheckNightAuditor_WebAPI
        mNightRun = LoadLastesNight()
        ' Extended stays are counted from the end of the last night-audit run up to the server's
        ' current time.
        Return BFOInHouseRoom.CountExtendedRooms(SQLOpen, mNightRun.DenNgay, mvarServerDate)

    End Function
    Public Function HouseStatus_Count_SameDayReservation() As Integer
        Return BFOInHouseRoom.CountRoomOCC_SameDayReservation(SQLOpen)
    End Function
    Public Function HouseStatus_Count_WalkIn_Rooms() As Integer
        Return BFOInHouseRoom.CountRoomsOCC_FlagType(SQLOpen, BFOReservation.TypeReservation.ReservationWalkIn)
    End Function
    Public Function HouseStatus_Count_OCC_Tonight() As Integer
        Dim nOCC As Integer = HouseStatus_CountOCC()
        Dim nExpectedArrival As Integer = HouseStatus_Count_ExpedtedArrival()
        Dim nExpectedDeparture As Integer = HouseStatus_Count_ExpectedDeparture()
        ' For example, 80 occupied rooms plus 15 expected arrivals minus 20 expected departures
        ' gives 75 for tonight. The three figures come from separate queries, not one snapshot.
        Return nOCC + nExpectedArrival - nExpectedDeparture
    End Function
End Class
