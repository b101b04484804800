' Turns restaurant POS data into accounting vouchers in the MELREMEX database, and opens the forms
' used to maintain material norms and statistic-account settings. The Insert and Update helpers do
' not touch a database. Each appends one SQL statement to a List(Of String) owned by the caller,
' and a header and its lines belong together only because they are given the same RecID. The
' voucher-building Create methods read POS rows on the DBW connection and build a header plus one
' line per row. They send the whole list in one sqlClientQuery call after
' ConnectDatabase(ConnectionString) succeeds, then write the voucher RecID back to the POS side
' and mark the source rows as quantified. The Create methods and the UpdateDaDinhLuong and
' UpdateRecID_PH15 methods catch exceptions and show them in a message box instead of rethrowing,
' so callers only see the returned value.
Imports HotelSystemOptions.PRIRELOR_sys_options
Imports GiaoDichNhaHang
Imports MELREMEX.Coms
Imports BLData60
Imports BLKVatTu60
Imports BLFOPhong05
Imports BNH_SECURYTY05
Imports BSHotelSercurity
Imports BLKVT60


Public Class PRIRELOR_MELREMEX_DataTransfer
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' Backing field for ConnectionString, set to "" by New. Every voucher-building Create method
    ''' passes it to ConnectDatabase and skips all MELREMEX writes when that call returns False.
    ''' </summary>
    Private mvarConnectionString As String
    ''' <summary>
    ''' Read only when the first CreatePhieuXuatKho_POS_MELREMEX overload cannot connect; the value
    ''' then becomes the text of the night-log entry.
    ''' </summary>
    Private mvarMELREMEX_Database_Name As String
    ''' <summary>
    ''' Voucher kinds passed to the header builders. PhieuThuInsertHeader maps them to ph1100 ma_ct
    ''' codes and falls back to "PTT" for PhieuNhapKho and PhieuXuatKho. PhieuNhap_XuatInsertHeader
    ''' writes "HDBH" for HoaDonBanHang, "PNKTP" for PhieuNhapKho and "PXKTP" for every other kind.
    ''' </summary>
    Public Enum PRIRELOR_MELREMEX_ma_ct
        PhieuNhapKho = 1
        PhieuXuatKho = 2
        HoaDonBanHang = 3
        PhieuThuTien = 4
        PhieuChiTien = 5
        PhieuKeToan = 6
        GiayBaoCo = 7
        HoaDonDichVuBanRa = 8
    End Enum

    ''' <summary>
    ''' Values run from 0 to 7 in declaration order, so a member appended at the end keeps the
    ''' existing integer values unchanged.
    ''' </summary>
    Public Enum eInvoice_PRIRELOR
        VNPT = 0
        Viettel = 1
        ThaiSon = 2
        SoftDreams = 3
        NextSoft = 4
        Bkav = 5
        MInvoice = 6
        CyberLotus = 7
    End Enum

    ''' <summary>
    ''' GetVoucherID_MELREMEX numbers values below 9 from PH1100 and value 10 from PH1500. A new
    ''' receipt-side type must therefore stay below 9.
    ''' </summary>
    Public Enum TypeVoucherMELREMEX
        PhieuThu = 1
        GBC = 2
        HoaDonDichVuBanRa = 3
        PhieuXuatKho = 10
    End Enum
    ''' <summary>
    ''' Log table for night runs. Each entry is a BLMaTenParent row whose Parent holds the run ID,
    ''' Ma the server time as text and Ten the message.
    ''' </summary>
    Public Const TABLE_LOG_NIGHT As String = "DATA_FOLogNight"
    Public Property ConnectionString() As String
        Get
            ConnectionString = mvarConnectionString
        End Get
        Set(ByVal Value As String)
            mvarConnectionString = Value
        End Set
    End Property

    Public Property MELREMEX_Database_Name() As String
        Get
            MELREMEX_Database_Name = mvarMELREMEX_Database_Name
        End Get
        Set(ByVal Value As String)
            mvarMELREMEX_Database_Name = Value
        End Set
    End Property
    ''' <summary>
    ''' Loads the full material list on SQLOpen. IsInitedMELREMEX is set before loading, so it stays True
    ''' even if LoadAll throws.
    ''' </summary>
    Public Function InitTransder(ByRef SQLOpen As SqlClient.SqlConnection) As Boolean
        Try
            IsInitedMELREMEX = True
            ' A new collection replaces any earlier one, so a second call to InitTransder reloads
            ' the list from SQLOpen instead of adding to it.
            mColAllNguyenLieu = New MELREMEX_VIEW_DM_NVL_COLL
            mColAllNguyenLieu.DBWork = SQLOpen
            mColAllNguyenLieu.LoadAll(Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Tạo định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Opens the norm-tree form as a maximised modeless window and uses the caller's group
    ''' collection object itself as mColAllNhomHang. It returns True as soon as Show returns. If
    ''' anything throws, the error is shown and the function returns False, the default for a
    ''' Boolean function.
    ''' </summary>
    Public Function CreateInputDinhMucMELREMEX(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mColNhom As DMUC_CHNhomHang_Coll, ByRef mColAllMonAn As BLColVatTu1, ByRef mObjUser As BSNguoiDung, Optional ByRef fMDI As Object = Nothing) As Boolean
        Try
            Dim frmA As New frmTreeDinhMucSanPhamMELREMEX

            ' Without fMDI the form opens as a top-level window. An fMDI that is not an MDI
            ' container makes this assignment throw, and the Catch below runs before the form is
            ' shown.
            If Not fMDI Is Nothing Then
                frmA.MdiParent = fMDI
            End If

            With frmA
                .Text = "Quản lý định mức MELREMEX"
                .lvListview.MultiSelect = False
                .SQLOpen = SQLOpen
                .mObjUserLogin = mObjUser
                .CreateHeaderListview()
                mColAllNhomHang = mColNhom
                ' mColAllNhomHang must be assigned before this call, because the call takes it as
                ' the source for filling .tvTree.
                DMUC_CHNhomHang_Ctrl.ShowFirstObjectToTreeview(mColAllNhomHang, .tvTree)
                mColAllHangHoa = mColAllMonAn

                .WindowState = FormWindowState.Maximized
                .Show()
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Tạo định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Overload for callers that hold BLMaTenParent groups. Each group is copied into a new
    ''' DMUC_CHNhomHang_Cls carrying only ID, Parent, Ma and Ten, so the form works on copies and is
    ''' never handed the caller's list. Apart from that it behaves like the overload above.
    ''' </summary>
    Public Function CreateInputDinhMucMELREMEX(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mColNhom As BLColMaTenParent, ByRef mColAllMonAn As BLColVatTu1, ByRef mObjUser As BSNguoiDung, Optional ByRef fMDI As Object = Nothing) As Boolean
        Try
            Dim frmA As New frmTreeDinhMucSanPhamMELREMEX

            If Not fMDI Is Nothing Then
                frmA.MdiParent = fMDI
            End If

            With frmA
                .Text = "Quản lý định mức MELREMEX"
                .lvListview.MultiSelect = False
                .SQLOpen = SQLOpen
                .mObjUserLogin = mObjUser
                .CreateHeaderListview()
                ' A fresh collection is built on every call, so groups from an earlier call are
                ' dropped, not merged. An empty mColNhom gives an empty collection.
                mColAllNhomHang = New DMUC_CHNhomHang_Coll
                For Each mNhom As BLMaTenParent In mColNhom
                    mColAllNhomHang.Add(New DMUC_CHNhomHang_Cls With {.ID = mNhom.ID, .Parent = mNhom.Parent, .Ma = mNhom.Ma, .Ten = mNhom.Ten})
                Next
                DMUC_CHNhomHang_Ctrl.ShowFirstObjectToTreeview(mColAllNhomHang, .tvTree)
                mColAllHangHoa = mColAllMonAn

                .WindowState = FormWindowState.Maximized
                .Show()
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Tạo định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Modal variant that loads the groups itself from SQLOpen instead of taking them from the
    ''' caller. It centres the dialog on screen and returns True only after the user closes it.
    ''' </summary>
    Public Function CreateInputDinhMucMELREMEX_Dialog(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mColAllMonAn As BLColVatTu1, ByRef mObjUser As BSNguoiDung, width As Integer, height As Integer) As Boolean
        Try
            Dim frmA As New frmTreeDinhMucSanPhamMELREMEX_Dialog

            mColAllNhomHang = New DMUC_CHNhomHang_Coll("DMUC_CHNhomHang")
            ' LoadAll receives no connection argument, so DataIOMethod and DBWork have to be set
            ' before it runs.
            mColAllNhomHang.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.IOMEnterprise_Data
            mColAllNhomHang.DBWork = SQLOpen
            mColAllNhomHang.Title = "Nhóm hàng"

            mColAllNhomHang.LoadAll(Nothing)
            With frmA
                .Text = "Quản lý định mức MELREMEX"
                .lvListview.MultiSelect = False
                .SQLOpen = SQLOpen
                .mObjUserLogin = mObjUser
                .CreateHeaderListview()
                mColAllNhomHang.ShowFirstObjectToTreeview(.tvTree)
                mColAllHangHoa = mColAllMonAn

                .StartPosition = FormStartPosition.CenterScreen

                ' ShowDialog blocks here until the dialog is closed, so the Return below runs only
                ' after the user finishes.
                .ShowDialog()
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Tạo định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Opens the amenities norm form with a tree made of one root node and one child per room in
    ''' mColPhong, in collection order. Each child's Tag holds the BFOPhong object itself, while the
    ''' root's Tag is the string "BNHROOTTREE", so the two kinds of node can be told apart by Tag.
    ''' </summary>
    Public Function CreateInputDinhMucAmenitiesMELREMEX(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mColPhong As BFOColPhong, ByRef mObjUser As BSNguoiDung, Optional ByRef fMDI As Object = Nothing) As Boolean
        Try


            Dim frmA As New frmTreeDinhMucAmenities


            If Not fMDI Is Nothing Then
                frmA.MdiParent = fMDI
            End If

            With frmA
                .Text = "Quản lý định mức MELREMEX"
                .lvListview.MultiSelect = False
                .DBW = SQLOpen
                .UserLogin = mObjUser
                .CreateHeaderListview()

                Dim BNH_ROOT As New TreeNode
                BNH_ROOT.Tag = "BNHROOTTREE"
                BNH_ROOT.Text = "List Of Rooms"

                .tvTree.Nodes.Add(BNH_ROOT)
                For Each objPhong As BFOPhong In mColPhong
                    Dim ntmp As New TreeNode
                    ' The label is the room number, " - " and the room type code. For example, So
                    ' "101" with Loai.Ma "DLX" gives "101 - DLX". A room whose Loai is Nothing
                    ' throws here, which reaches the Catch after the form is built but before it
                    ' is shown.
                    ntmp.Text = objPhong.So & " - " & objPhong.Loai.Ma
                    ntmp.Tag = objPhong
                    BNH_ROOT.Nodes.Add(ntmp)
                Next

                ' The form receives the same collection object that the tree nodes' Tags point
                ' into.
                .ColPhong = mColPhong
                ' Runs after all rooms are added, so every room node is already visible when the
                ' form opens.
                .tvTree.ExpandAll()

                .WindowState = FormWindowState.Maximized
                .Show()
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Tạo định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads every statistic-account row on SQLOpen and shows them in the collection form titled
    ''' "Account Settings". oTK, on the same connection, is passed as the item object the form works
    ''' with.
    ''' </summary>
    Public Function DinhNghiaTaiKhoanChuyenDoi(ByRef SQLOpen As SqlClient.SqlConnection) As Boolean
        Try
            Dim Coll As New DMUC_CHTaiKhoanThongKe_COLL
            Dim oTK As New DMUC_CHTaiKhoanThongKe_Cls
            oTK.DBWork = SQLOpen

            Coll.DBWork = SQLOpen
            Coll.LoadAll(Nothing)

            DMUC_CHTaiKhoanThongKe_CTRL.ShowCollection(Coll, oTK, (DMUC_CHTaiKhoanThongKe_CTRL.COLL_FORM_SHOW_Type.CollectionForm), "Account Settings")

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định nghĩa chuyển đổi tài khoản", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns the group code of the dish whose Ma equals sMaPRIRELOR. It returns "" when no dish
    ''' matches, when the group is NULL, or when the query fails. An error also raises a message
    ''' box, which halts a night run until it is dismissed.
    ''' </summary>
    Private Shared Function GetMaNhom_ByMaHangPRIRELOR(ByRef DBW As SqlClient.SqlConnection, ByVal sMaPRIRELOR As String) As String
        Try
            Dim sRet As String = "", sQuery As String = ""
            Dim cmd As New SqlClient.SqlCommand
            sQuery = " SELECT     dbo.DMUC_CHNhomHang.Ma" & _
            " FROM         dbo.DMUC_CHNhomHang INNER JOIN" & _
            " dbo.DMUC_CHHangHoaDichVu ON dbo.DMUC_CHNhomHang.ID = dbo.DMUC_CHHangHoaDichVu.NhomHang" & _
            " WHERE     (dbo.DMUC_CHHangHoaDichVu.Ma = @MaHang)"

            cmd.CommandText = sQuery
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            ' If(..., "") replaces Nothing with an empty string. A parameter whose value is
            ' Nothing is not sent, and the query that names @MaHang would then fail.
            cmd.Parameters.AddWithValue("@MaHang", If(sMaPRIRELOR, ""))

            ' ExecuteScalar returns the first column of the first row, so when several dishes
            ' share a Ma only the first row's group is used. With no row it returns Nothing, not
            ' DBNull: the IsDBNull test passes, sRet becomes Nothing, and the check after it turns
            ' that into "".
            Dim oret As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oret) Then
                sRet = oret
            End If
            If sRet Is Nothing Then sRet = ""
            Return sRet
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Get Code", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function



    ''' <summary>
    ''' Looks up tk_vt in MELREMEX_VIEW_DM_NVL on DBW for the material whose ma_vt equals sTen_VT. A
    ''' NULL tk_vt gives "". A missing row gives Nothing, because ExecuteScalar returns Nothing
    ''' rather than DBNull. Any exception gives "" with no message, so the callers here test for
    ''' both Nothing and blank.
    ''' </summary>
    Public Shared Function Get_TK_VT_FROM_MELREMEX(ByRef DBW As SqlClient.SqlConnection, ByVal sTen_VT As String) As String
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim sCommand As String = "SELECT tk_vt FROM  MELREMEX_VIEW_DM_NVL WHERE ma_vt=@ma_vt"
            cmd.CommandText = sCommand
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            ' Same Nothing-to-"" guard as in GetMaNhom_ByMaHangPRIRELOR, so a Nothing code is
            ' matched as an empty ma_vt instead of making the command fail.
            cmd.Parameters.AddWithValue("@ma_vt", If(sTen_VT, ""))
            Dim oRet As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oRet) Then
                Return oRet
            Else
                Return ""
            End If
        Catch
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Builds a ma_ct filter for the voucher kind and asks AutoGenVoucherID for the next number.
    ''' For example, PhieuThu gives " AND ma_ct='PTT'" against PH1100, and PhieuXuatKho (10) gives "
    ''' AND ma_ct='PXKTP'" against PH1500. A kind missing from the Select leaves " AND ma_ct=''"
    ''' once the closing quote is added. Any exception returns Nothing.
    ''' </summary>
    Public Shared Function GetVoucherID_MELREMEX(ByVal typeChungTu As TypeVoucherMELREMEX) As String
        Try
            Dim sDieuKien As String = " AND ma_ct='"
            Select Case typeChungTu
                Case TypeVoucherMELREMEX.PhieuThu
                    sDieuKien &= "PTT"
                Case TypeVoucherMELREMEX.GBC
                    sDieuKien &= "GBC"
                ' 'PKT' is the code PhieuThuInsertHeader writes for both PhieuKeToan and
                ' HoaDonDichVuBanRa, so this filter matches vouchers of both kinds.
                Case TypeVoucherMELREMEX.HoaDonDichVuBanRa
                    sDieuKien &= "PKT"
                Case TypeVoucherMELREMEX.PhieuXuatKho
                    sDieuKien &= "PXKTP"
            End Select
            ' The table depends on the enum's numeric value, not on the Case taken. Values below 9
            ' use PH1100 and all others use PH1500.
            Return AutoGenVoucherID(If(typeChungTu < 9, "PH1100", "PH1500"), "Ma_CT", sDieuKien & "'", "0000", " order by ID desc", 1, False, "")
        Catch

        End Try

    End Function
    ''' <summary>
    ''' Night-run stock issue for one outlet, mOBjTKTK, over dNgayDau to dNgayCuoi, logging each
    ''' stage under nIDNightRun in TABLE_LOG_NIGHT. It buffers every material row from
    ''' PRIRELOR_MELREMEX_GetMaterialsFromPOS and connects to MELREMEX. If MaTK7 lists several
    ''' accounts, it splits the lines into food and beverage vouchers; if MaTK7 holds one account,
    ''' it builds a single voucher. After sending, it links the vouchers to the POS transactions and
    ''' flags the range as quantified.
    ''' </summary>
    Public Function CreatePhieuXuatKho_POS_MELREMEX(ByRef DBW As SqlClient.SqlConnection, ByRef mOBjTKTK As BFOTaiKhoanThongKe, dNgayDau As Date, dNgayCuoi As Date, sMaDVCS As String, sMaBoPhan As String, sUserLogin As String, dNgayNight As Date, Optional nIDNightRun As Integer = 0) As Boolean

        Try
            Dim objlogNgiht As New BLMaTenParent(TABLE_LOG_NIGHT)
            objlogNgiht.DBWork = DBW

            'Log Bat dau
            Dim dCurdate1 As Date
            ' GetServeDate fills dCurdate1 through its first argument. The log row stores that
            ' value with ToString, so its text format follows the current culture.
            Call GetServeDate(dCurdate1, DBW)
            objlogNgiht.Parent = nIDNightRun
            objlogNgiht.Ma = dCurdate1.ToString
            objlogNgiht.Ten = "Starting create " & mOBjTKTK.Ten & " inventory"
            objlogNgiht.Save()
            'End Log

            Dim sSlqString As String
            Dim sqlComm As New SqlClient.SqlCommand
            Dim sqlReader As SqlClient.SqlDataReader = Nothing
            sSlqString = "PRIRELOR_MELREMEX_GetMaterialsFromPOS"
            sqlComm.CommandText = sSlqString
            sqlComm.Connection = DBW
            sqlComm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            sqlComm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            sqlComm.Parameters.AddWithValue("@mvarMaTK", mOBjTKTK.Ma)
            sqlComm.CommandType = CommandType.StoredProcedure
            ' All rows are copied out and the reader is closed before any other command runs. DBW
            ' is reused below by the group and material-account lookups and by the update calls,
            ' and a SqlConnection without MARS allows only one open reader at a time.
            sqlReader = sqlComm.ExecuteReader()
            Dim hasdata As Boolean
            Dim arrResult As New ArrayList

            Do While sqlReader.Read()
                hasdata = True
                ' Each row becomes an Object array sized by FieldCount, so the loops below read
                ' columns by position.
                Dim outArr(sqlReader.FieldCount - 1) As Object
                sqlReader.GetValues(outArr)
                arrResult.Add(outArr)
            Loop
            sqlReader.Close()
            ' With no rows, a "Data not found" entry is logged and the function exits before
            ' connecting to MELREMEX. Neither UpdateRecID_PH15 nor UpdateDaDinhLuong runs for the
            ' range.
            If Not hasdata Then
                'Log
                objlogNgiht = New BLMaTenParent(TABLE_LOG_NIGHT)
                objlogNgiht.DBWork = DBW
                Dim dCurdate As Date
                Call GetServeDate(dCurdate, DBW)
                objlogNgiht.Parent = nIDNightRun
                objlogNgiht.Ma = dCurdate.ToString
                objlogNgiht.Ten = "Create " & mOBjTKTK.Ten & " inventory: Data not found"
                objlogNgiht.Save()
                'End Log
                Exit Function
            End If
            ' When the connection fails, the Else branch logs the database name and exits, again
            ' leaving the range unflagged.
            If ConnectDatabase(ConnectionString) Then
                Dim dCurdateRef2 As Date
                Call GetServeDate(dCurdateRef2, DBW)


                ' Four RecIDs are drawn up front, one per possible voucher. A header and its lines
                ' form one voucher only by sharing the same RecID.
                Dim RecID2 As Double = RndID()
                Dim arrQuery2 As New List(Of String)
                Dim arrQueryFood As New List(Of String)
                Dim arrQueryBaverage As New List(Of String)
                Dim arrQueryOthers As New List(Of String)


                Dim RecIDFood As Double = RndID()
                Dim RecIDOthers As Double = RndID()
                Dim RecIDBaverage As Double = RndID()


                Dim sDienGiaiFood As String = "Xuất kho (Đồ ăn) cho " & mOBjTKTK.Ten & " ngày: " & dNgayNight.Day & "/" & dNgayNight.Month & "/" & dNgayNight.Year
                Dim sDienGiaiBaverage As String = "Xuất kho (Đồ uống) cho " & mOBjTKTK.Ten & " ngày: " & dNgayNight.Day & "/" & dNgayNight.Month & "/" & dNgayNight.Year
                Dim sDienGiaiOthers As String = "Xuất kho (Đồ khác) cho " & mOBjTKTK.Ten & " ngày: " & dNgayNight.Day & "/" & dNgayNight.Month & "/" & dNgayNight.Year
                Dim sDienGiai As String = "Xuất kho cho " & mOBjTKTK.Ten & " ngày: " & dNgayNight.Day & "/" & dNgayNight.Month & "/" & dNgayNight.Year

                'Log
                objlogNgiht = New BLMaTenParent(TABLE_LOG_NIGHT)
                objlogNgiht.DBWork = DBW
                Call GetServeDate(dCurdate1, DBW)
                objlogNgiht.Parent = nIDNightRun
                objlogNgiht.Ma = dCurdate1.ToString
                objlogNgiht.Ten = "Create " & mOBjTKTK.Ten & " inventory: " & sDienGiai
                objlogNgiht.Save()
                'End Log

                Dim sSoCT_N2 As String = GetVoucherID_MELREMEX(TypeVoucherMELREMEX.PhieuXuatKho)
                ' The voucher date is the night date at midnight. It replaces the server date read
                ' above, which is not used for the vouchers.
                dCurdateRef2 = New Date(dNgayNight.Year, dNgayNight.Month, dNgayNight.Day)
                Dim sMaVuViec As String = ""
                Dim sMaKhoanMuc As String = ""
                ' A property that throws leaves its variable at "". A failure on MaKhoanMuc keeps
                ' the MaVuViec already read, and the lines are written with whatever values were
                ' obtained.
                Try
                    sMaVuViec = mOBjTKTK.MaVuViec
                    sMaKhoanMuc = mOBjTKTK.MaKhoanMuc
                Catch

                End Try

                ' MaTK7 holds either one debit account or a ';'-separated list in the order
                ' food;beverage;others;non-beverage. Only a value whose first ';' comes after
                ' position 0 switches on split mode (bIsTK).
                Dim sTaiKhoan As String = mOBjTKTK.MaTK7.Trim
                Dim sTaiKhoanMatHang As String = mOBjTKTK.MaTK8.Trim
                Dim bIsTK As Boolean = False
                Dim bIsTK_KhongQuinhDinh_DoUong_DoAn_NonBeverage As Boolean = False
                Dim sTK_Food As String, sTK_Baverage As String, sTK_Others As String, sTK_NonBeverage As String

                ' Trace with "A;B;C": nDau_Phay is 1, so sTK_Food is "A". A value that starts with
                ' ';' has nDau_Phay 0 and stays in single mode.
                Dim nDau_Phay As Integer = sTaiKhoan.IndexOf(";")
                If nDau_Phay > 0 Then
                    sTK_Food = sTaiKhoan.Substring(0, nDau_Phay)
                    bIsTK = True
                End If

                ' For "A;B;C" the second ';' is at index 3, so sTK_Baverage is Substring(2, 1),
                ' which is "B".
                Dim nDau_Phay_tim_tiep As Integer = sTaiKhoan.IndexOf(";", nDau_Phay + 1)

                If nDau_Phay_tim_tiep > 0 Then
                    sTK_Baverage = sTaiKhoan.Substring(nDau_Phay + 1, (nDau_Phay_tim_tiep - nDau_Phay - 1))
                    sTK_Others = ""
                    bIsTK_KhongQuinhDinh_DoUong_DoAn_NonBeverage = True

                    'Tach TK do an va Do uong

                    Dim nDau_Phay_tim_tiep_2 As Integer = sTaiKhoan.IndexOf(";", nDau_Phay_tim_tiep + 1)
                    ' For "A;B;C;D" a third ';' is found at index 5. sTK_Others becomes
                    ' Substring(4, 1) = "C" and sTK_NonBeverage becomes Substring(6, 1) = "D".
                    If nDau_Phay_tim_tiep_2 > 0 Then
                        sTK_Others = sTaiKhoan.Substring(nDau_Phay_tim_tiep + 1, (nDau_Phay_tim_tiep_2 - nDau_Phay_tim_tiep - 1))
                        sTK_NonBeverage = sTaiKhoan.Substring(nDau_Phay_tim_tiep_2 + 1, (sTaiKhoan.Trim.Length - nDau_Phay_tim_tiep_2 - 1))
                        bIsTK_KhongQuinhDinh_DoUong_DoAn_NonBeverage = True
                    Else
                        ' For "A;B;C" there is no third ';', so sTK_Others is everything after
                        ' index 3, which is "C", and sTK_NonBeverage is "".
                        sTK_Others = sTaiKhoan.Substring(nDau_Phay_tim_tiep + 1, (sTaiKhoan.Trim.Length - nDau_Phay_tim_tiep - 1))
                        sTK_NonBeverage = ""
                    End If

                    'End
                Else
                    ' With a single ';', as in "A;B", the beverage account is everything after it
                    ' ("B") and no others account is set. For a value with no ';', nDau_Phay is -1
                    ' and the whole string lands in sTK_Baverage, which single mode never reads.
                    sTK_Baverage = sTaiKhoan.Substring(nDau_Phay + 1, (sTaiKhoan.Trim.Length - nDau_Phay - 1))
                    bIsTK_KhongQuinhDinh_DoUong_DoAn_NonBeverage = True
                    sTK_Others = ""
                End If

                ' Split mode writes three headers into three separate lists, each with its own
                ' RecID. Single mode writes one header into arrQuery2. Nothing is sent at this
                ' point.
                If bIsTK Then
                    PhieuNhap_XuatInsertHeader(arrQueryFood, PRIRELOR_MELREMEX_ma_ct.PhieuXuatKho, RecIDFood, sSoCT_N2, To_ShortDate(dCurdateRef2), sMaBoPhan, sDienGiaiFood, sMaDVCS, "", "", Nothing, "VND", 0, "", "", Nothing, "", sUserLogin)
                    PhieuNhap_XuatInsertHeader(arrQueryBaverage, PRIRELOR_MELREMEX_ma_ct.PhieuXuatKho, RecIDBaverage, sSoCT_N2, To_ShortDate(dCurdateRef2), sMaBoPhan, sDienGiaiBaverage, sMaDVCS, "", "", Nothing, "VND", 0, "", "", Nothing, "", sUserLogin)
                    PhieuNhap_XuatInsertHeader(arrQueryOthers, PRIRELOR_MELREMEX_ma_ct.PhieuXuatKho, RecIDOthers, sSoCT_N2, To_ShortDate(dCurdateRef2), sMaBoPhan, sDienGiaiOthers, sMaDVCS, "", "", Nothing, "VND", 0, "", "", Nothing, "", sUserLogin)
                Else
                    PhieuNhap_XuatInsertHeader(arrQuery2, PRIRELOR_MELREMEX_ma_ct.PhieuXuatKho, RecID2, sSoCT_N2, To_ShortDate(dCurdateRef2), sMaBoPhan, sDienGiai, sMaDVCS, "", "", Nothing, "VND", 0, "", "", Nothing, "", sUserLogin)
                End If

                Dim sDienGiaiChiTiet As String = ""
                Dim sTK_GVHB As String = ""
                Dim bIsTKDoanhThu As Boolean = True

                ' bIsTKDoanhThu stays True unless both MaTK9 and MaTK10 are filled. While it is
                ' True, every row posts to MaTK9; in the split branch the dish group still sets the
                ' food or beverage flag.
                If mOBjTKTK.MaTK9.Trim <> "" And mOBjTKTK.MaTK10.Trim <> "" Then _
                    bIsTKDoanhThu = False

                ' In split mode, each POS row goes to the food or the beverage voucher according
                ' to its dish group. The bIsPick flags record which vouchers received at least one
                ' line.
                If bIsTK Then
                    Dim bIsPick_TK_FB As Boolean, bIsPick_TK_OtherIncome As Boolean
                    For Each objList As Object In arrResult
                        Dim dCol_So_Luong As Double = 0, sCol_Ma_NVL As String
                        Dim sCol_ID_POS As String = ""
                        Dim sCol_Ma_MonAn As String = "" : Dim nCol_So_Hoa_Don As Integer
                        ' Columns read from PRIRELOR_MELREMEX_GetMaterialsFromPOS are 0 into
                        ' nCol_So_Hoa_Don, 1 quantity, 3 material code, 4 POS bill number and 5
                        ' dish code. Column 2 is never read. IIf evaluates both arms, so each
                        ' index must exist even when its value is NULL.
                        nCol_So_Hoa_Don = IIf(IsDBNull(objList(0)), 0, objList(0))
                        dCol_So_Luong = IIf(IsDBNull(objList(1)), 0, objList(1))
                        sCol_Ma_NVL = IIf(IsDBNull(objList(3)), "", objList(3))
                        sCol_ID_POS = IIf(IsDBNull(objList(4)), "", objList(4))
                        sCol_Ma_MonAn = IIf(IsDBNull(objList(5)), "", objList(5))
                        sDienGiaiChiTiet = "Xuất kho cho hoá đơn số " & sCol_ID_POS

                        ' The three descriptions are built per row. sFoodDienGiai goes with food
                        ' lines, sBaverageDienGiai with ordinary beverage lines, and
                        ' sInversionDienGiai with lines of group "M" or "OM".
                        Dim sFoodDienGiai As String = sDienGiaiChiTiet & " (Đồ ăn)"
                        Dim sBaverageDienGiai As String = sDienGiaiChiTiet & " (Đồ uống)"
                        Dim sInversionDienGiai As String = sDienGiaiChiTiet & " (Đồ khác)"

                        Dim sMaNhomHang As String = "" : Dim bIsFoodAccount As Boolean = False, bIsBeverageAccount As Boolean = False

                        ' Runs one query per row on DBW. An unknown dish or a failed lookup
                        ' returns "", which is neither "F" nor "OF" and therefore counts as
                        ' beverage.
                        sMaNhomHang = GetMaNhom_ByMaHangPRIRELOR(DBW, sCol_Ma_MonAn)

                        If bIsTKDoanhThu Then
                            sTK_GVHB = mOBjTKTK.MaTK9.Trim
                            ' The group test ignores case, so "of" counts as food just like "OF".
                            bIsFoodAccount = (sMaNhomHang.ToUpper = "F" Or sMaNhomHang.ToUpper = "OF")
                            bIsBeverageAccount = Not bIsFoodAccount
                        Else
                            ' When both MaTK9 and MaTK10 are filled, food groups take MaTK9 and
                            ' every other group, including an unknown dish, takes MaTK10.
                            If sMaNhomHang.ToUpper = "F" Or sMaNhomHang.ToUpper = "OF" Then
                                sTK_GVHB = mOBjTKTK.MaTK9.Trim
                                bIsFoodAccount = True
                            Else
                                sTK_GVHB = mOBjTKTK.MaTK10.Trim
                                bIsBeverageAccount = True
                            End If
                        End If
                        'Bo sung trong truong hop khai bao tai khoan doanh thu an mac dinh
                        If sTK_GVHB.Trim = "" Then
                            sTK_GVHB = mOBjTKTK.MaTK9.Trim
                        End If
                        'End
                        Dim sTK_Vat_Tu As String = ""
                        ' The material account comes from MELREMEX_VIEW_DM_NVL. A missing or empty one
                        ' falls back to the outlet's MaTK8.
                        sTK_Vat_Tu = Get_TK_VT_FROM_MELREMEX(DBW, sCol_Ma_NVL)
                        If sTK_Vat_Tu Is Nothing Then sTK_Vat_Tu = ""
                        If sTK_Vat_Tu.Trim = "" Then
                            sTK_Vat_Tu = sTaiKhoanMatHang
                        End If
                        ' Food-flagged rows go to the food voucher and beverage-flagged rows to
                        ' the beverage voucher. Every row carries one of the two flags, so none
                        ' reaches the arrQuery2 arm.
                        If bIsFoodAccount Then

                            ' Note the argument order of PhieuNhap_XuatInsertDetail. The
                            ' MaTK9/MaTK10 value goes into ma_kho, the split food account is the
                            ' debit tk_no, and the material account is the credit tk_co. The four
                            ' skipped optional arguments leave prices and amounts at 0.
                            PhieuNhap_XuatInsertDetail(arrQueryFood, RecIDFood, sCol_Ma_NVL, sTK_GVHB, dCol_So_Luong, sFoodDienGiai, sTK_Food, sTK_Vat_Tu, , , , , "", sMaVuViec, sMaKhoanMuc, sCol_Ma_MonAn)
                            bIsPick_TK_FB = True
                        ElseIf bIsBeverageAccount Then
                            ' Unlike the food test, "M" and "OM" are compared without ToUpper, so
                            ' "om" takes the plain beverage arm. Matching rows still go to the
                            ' beverage voucher, but with the others account as debit and the
                            ' others description.
                            If sMaNhomHang = "M" Or sMaNhomHang = "OM" Then
                                PhieuNhap_XuatInsertDetail(arrQueryBaverage, RecIDBaverage, sCol_Ma_NVL, sTK_GVHB, dCol_So_Luong, sInversionDienGiai, sTK_Others, sTK_Vat_Tu, , , , , "", sMaVuViec, sMaKhoanMuc, sCol_Ma_MonAn)
                            Else
                                PhieuNhap_XuatInsertDetail(arrQueryBaverage, RecIDBaverage, sCol_Ma_NVL, sTK_GVHB, dCol_So_Luong, sBaverageDienGiai, sTK_Baverage, sTK_Vat_Tu, , , , , "", sMaVuViec, sMaKhoanMuc, sCol_Ma_MonAn)
                            End If


                            bIsPick_TK_OtherIncome = True
                        Else

                            PhieuNhap_XuatInsertDetail(arrQuery2, RecID2, sCol_Ma_NVL, sTK_GVHB, dCol_So_Luong, sDienGiaiChiTiet, sTaiKhoan, sTK_Vat_Tu, , , , , "", sMaVuViec, sMaKhoanMuc, sCol_Ma_MonAn)
                        End If
                    Next
                    ' A split voucher is sent only if it received a line. The food voucher is sent
                    ' and linked before the beverage one. Both link calls pass the same outlet and
                    ' range and differ only in RecID.
                    If bIsPick_TK_FB Then
                        sqlClientQuery(arrQueryFood, True, False, True)
                        UpdateRecID_PH15(DBW, mOBjTKTK, dNgayDau, dNgayCuoi, RecIDFood)
                    End If
                    If bIsPick_TK_OtherIncome Then
                        sqlClientQuery(arrQueryBaverage, True, False, True)
                        UpdateRecID_PH15(DBW, mOBjTKTK, dNgayDau, dNgayCuoi, RecIDBaverage)
                    End If

                Else
                    ' Single mode uses the same per-row group lookup and account choice. Every
                    ' line goes into the one voucher with the whole MaTK7 as debit, and no food or
                    ' beverage flag is kept.
                    For Each objList As Object In arrResult
                        Dim dCol_So_Luong As Double = 0, sCol_Ma_NVL As String
                        Dim sCol_ID_POS As String = ""
                        Dim sCol_Ma_MonAn As String = "" : Dim nCol_So_Hoa_Don As Integer


                        nCol_So_Hoa_Don = IIf(IsDBNull(objList(0)), 0, objList(0))
                        dCol_So_Luong = IIf(IsDBNull(objList(1)), 0, objList(1))
                        sCol_Ma_NVL = IIf(IsDBNull(objList(3)), "", objList(3))
                        sCol_ID_POS = IIf(IsDBNull(objList(4)), "", objList(4))
                        sCol_Ma_MonAn = IIf(IsDBNull(objList(5)), "", objList(5))
                        sDienGiaiChiTiet = "Xuất kho cho hoá đơn số " & sCol_ID_POS
                        Dim sMaNhomHang As String = ""
                        sMaNhomHang = GetMaNhom_ByMaHangPRIRELOR(DBW, sCol_Ma_MonAn)
                        ' Same account choice as in the split loop: MaTK9, unless both MaTK9 and
                        ' MaTK10 are filled, in which case non-food groups take MaTK10.
                        If bIsTKDoanhThu Then
                            sTK_GVHB = mOBjTKTK.MaTK9.Trim
                        Else
                            If sMaNhomHang.ToUpper = "F" Or sMaNhomHang.ToUpper = "OF" Then
                                sTK_GVHB = mOBjTKTK.MaTK9.Trim
                            Else
                                sTK_GVHB = mOBjTKTK.MaTK10.Trim
                            End If
                        End If
                        'Bo sung trong truong hop khai bao tai khoan doanh thu an mac dinh
                        If sTK_GVHB.Trim = "" Then
                            sTK_GVHB = mOBjTKTK.MaTK9.Trim
                        End If
                        'End
                        Dim sTK_Vat_Tu As String = ""
                        sTK_Vat_Tu = Get_TK_VT_FROM_MELREMEX(DBW, sCol_Ma_NVL)
                        ' A material with no row in MELREMEX_VIEW_DM_NVL, or with a NULL or empty tk_vt,
                        ' falls back to MaTK8.
                        If sTK_Vat_Tu Is Nothing OrElse sTK_Vat_Tu.Trim = "" Then sTK_Vat_Tu = sTaiKhoanMatHang
                        ' The debit is the whole trimmed MaTK7. The chosen MaTK9/MaTK10 value
                        ' again fills the ma_kho slot.
                        PhieuNhap_XuatInsertDetail(arrQuery2, RecID2, sCol_Ma_NVL, sTK_GVHB, dCol_So_Luong, sDienGiaiChiTiet, sTaiKhoan, sTK_Vat_Tu, , , , , "", sMaVuViec, sMaKhoanMuc, sCol_Ma_MonAn)
                    Next
                    sqlClientQuery(arrQuery2, True, False, True)
                    ' The one voucher of this mode is sent, then linked to the range's POS
                    ' transactions; the split vouchers were linked above as they were sent.
                    UpdateRecID_PH15(DBW, mOBjTKTK, dNgayDau, dNgayCuoi, RecID2)

                End If

                ' Runs after the inserts are sent and flags the range's POS transactions as
                ' quantified.
                UpdateDaDinhLuong(DBW, mOBjTKTK, dNgayDau, dNgayCuoi)
            Else
                'Log
                objlogNgiht = New BLMaTenParent(TABLE_LOG_NIGHT)
                objlogNgiht.DBWork = DBW
                Dim dCurdate As Date
                Call GetServeDate(dCurdate, DBW)
                objlogNgiht.Parent = nIDNightRun
                objlogNgiht.Ma = dCurdate.ToString
                objlogNgiht.Ten = "Create " & mOBjTKTK.Ten & " inventory: " & mvarMELREMEX_Database_Name
                objlogNgiht.Save()
                'End Log
                Exit Function
            End If

        Catch ex As Exception
            ' Statements are sent only after a loop has finished. An exception while building
            ' lines therefore shows this box with nothing written to MELREMEX, although log rows
            ' saved earlier remain.
            MessageBox.Show(ex.Message.ToString, "MELREMEX: Tạo phiếu xuất kho", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Variant for outlets that have child statistic accounts. The voucher number is the literal
    ''' "PXK" and nothing is logged. The material account is MaTK8, or the child's MaTK8, with no
    ''' MELREMEX lookup.
    ''' </summary>
    Public Function CreatePhieuXuatKho_POS_MELREMEX_CO_TK_CON(ByRef DBW As SqlClient.SqlConnection, ByRef mOBjTKTK As BFOTaiKhoanThongKe, dNgayDau As Date, dNgayCuoi As Date, sMaDVCS As String, sMaBoPhan As String, sUserLogin As String, dNgayNight As Date, ByVal mColAll_TKTT As BFOColTaiKhoanThongKe) As Boolean
        Try
            Dim sSlqString As String
            Dim sqlComm As New SqlClient.SqlCommand
            Dim sqlReader As SqlClient.SqlDataReader = Nothing
            sSlqString = "PRIRELOR_MELREMEX_GetMaterialsFromPOS"
            sqlComm.CommandText = sSlqString
            sqlComm.Connection = DBW
            sqlComm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            sqlComm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            sqlComm.Parameters.AddWithValue("@mvarMaTK", mOBjTKTK.Ma)
            sqlComm.CommandType = CommandType.StoredProcedure
            sqlReader = sqlComm.ExecuteReader()
            Dim hasdata As Boolean
            Dim arrResult As New ArrayList

            Do While sqlReader.Read()
                hasdata = True
                Dim outArr(sqlReader.FieldCount - 1) As Object
                sqlReader.GetValues(outArr)
                arrResult.Add(outArr)
            Loop
            sqlReader.Close()
            ' With no rows the function returns at once, writing no log entry and never connecting
            ' to MELREMEX.
            If Not hasdata Then Exit Function
            If ConnectDatabase(ConnectionString) Then
                Dim dCurdateRef2 As Date
                Call GetServeDate(dCurdateRef2, DBW)


                Dim RecID2 As Double = RndID()
                Dim arrQuery2 As New List(Of String)

                Dim sDienGiai As String = "Xuất kho cho " & mOBjTKTK.Ten & " ngày: " & dNgayNight.Day & "/" & dNgayNight.Month & "/" & dNgayNight.Year
                ' The voucher number is the fixed text "PXK", not one produced by
                ' GetVoucherID_MELREMEX.
                Dim sSoCT_N2 As String = "PXK"
                ' The voucher date is the night date at midnight, replacing the server date read
                ' just above.
                dCurdateRef2 = New Date(dNgayNight.Year, dNgayNight.Month, dNgayNight.Day)
                PhieuNhap_XuatInsertHeader(arrQuery2, PRIRELOR_MELREMEX_ma_ct.PhieuXuatKho, RecID2, sSoCT_N2, To_ShortDate(dCurdateRef2), sMaBoPhan, sDienGiai, sMaDVCS, "", "", Nothing, "VND", 0, "", "", Nothing, "", sUserLogin)
                Dim sTaiKhoan As String = mOBjTKTK.MaTK7.Trim
                Dim sTaiKhoanMatHang As String = mOBjTKTK.MaTK8.Trim

                Dim sMaTaiKhoan As String = mOBjTKTK.Ma
                Dim sDienGiaiChiTiet As String = "", sTK_GVHB As String = ""
                Dim bIsTKDoanhThu As Boolean = True, bIsTKTheoMaKho As Boolean = False
                ' SoTK6 = 1 turns on child-account mode. It only takes effect while bIsTKDoanhThu
                ' stays True; with both MaTK9 and MaTK10 filled, the parent's accounts are used
                ' instead.
                If mOBjTKTK.SoTK6 = 1 Then bIsTKTheoMaKho = True
                If mOBjTKTK.MaTK9.Trim <> "" And mOBjTKTK.MaTK10.Trim <> "" Then _
                    bIsTKDoanhThu = False
                For Each objList As Object In arrResult
                    Dim dCol_So_Luong As Double = 0, sCol_Ma_NVL As String
                    Dim sCol_ID_POS As String = ""
                    Dim sCol_Ma_MonAn As String = "" : Dim nCol_So_Hoa_Don As Integer

                    nCol_So_Hoa_Don = IIf(IsDBNull(objList(0)), 0, objList(0))
                    dCol_So_Luong = IIf(IsDBNull(objList(1)), 0, objList(1))
                    sCol_Ma_NVL = IIf(IsDBNull(objList(3)), "", objList(3))
                    sCol_ID_POS = IIf(IsDBNull(objList(4)), "", objList(4))
                    sCol_Ma_MonAn = IIf(IsDBNull(objList(5)), "", objList(5))
                    sDienGiaiChiTiet = "Xuất kho cho hoá đơn số " & sCol_ID_POS
                    Dim sMaNhomHang As String = ""
                    sMaNhomHang = ""
                    sMaNhomHang = GetMaNhom_ByMaHangPRIRELOR(DBW, sCol_Ma_MonAn)
                    If bIsTKDoanhThu = True Then
                        ' The child code is the parent Ma plus "1" for group "F" or "OF" (case
                        ' ignored) and "2" for any other group. For example, Ma "X" gives "X1" or
                        ' "X2".
                        If bIsTKTheoMaKho Then
                            Dim sMaTaiKhoan_Chuyen_Doi As String = ""
                            If sMaNhomHang.ToUpper = "F" Or sMaNhomHang.ToUpper = "OF" Then
                                sMaTaiKhoan_Chuyen_Doi = sMaTaiKhoan & "1"
                            Else
                                sMaTaiKhoan_Chuyen_Doi = sMaTaiKhoan & "2"
                            End If
                            ' MaTK9, MaTK7 and MaTK8 are read from the result with no check, so
                            ' both child codes have to exist in mColAll_TKTT.
                            Dim objTaiKhoanCon As BFOTaiKhoanThongKe = mColAll_TKTT.FilterByMa(sMaTaiKhoan_Chuyen_Doi)
                            sTK_GVHB = objTaiKhoanCon.MaTK9.Trim
                            ' These lines overwrite the outlet-level debit and material accounts
                            ' for the current row. Each row in this mode sets them again, so one
                            ' row's child accounts do not carry over to the next.
                            sTaiKhoan = objTaiKhoanCon.MaTK7.Trim
                            sTaiKhoanMatHang = objTaiKhoanCon.MaTK8.Trim
                        Else
                            sTK_GVHB = mOBjTKTK.MaTK9.Trim
                        End If
                    Else
                        If sMaNhomHang.ToUpper = "F" Or sMaNhomHang.ToUpper = "OF" Then
                            sTK_GVHB = mOBjTKTK.MaTK9.Trim
                        Else
                            sTK_GVHB = mOBjTKTK.MaTK10.Trim
                        End If
                    End If
                    'Bo sung trong truong hop khai bao tai khoan doanh thu an mac dinh
                    If sTK_GVHB.Trim = "" Then
                        sTK_GVHB = mOBjTKTK.MaTK9.Trim
                    End If
                    'End
                    PhieuNhap_XuatInsertDetail(arrQuery2, RecID2, sCol_Ma_NVL, sTK_GVHB, dCol_So_Luong, sDienGiaiChiTiet, sTaiKhoan, sTaiKhoanMatHang, , , , , "", "", "", sCol_Ma_MonAn)
                Next
                sqlClientQuery(arrQuery2, True, False, True)

                UpdateRecID_PH15(DBW, mOBjTKTK, dNgayDau, dNgayCuoi, RecID2)
                UpdateDaDinhLuong(DBW, mOBjTKTK, dNgayDau, dNgayCuoi)
            Else
                Exit Function
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "MELREMEX: Tạo phiếu xuất kho", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function CreatePhieuXuatKho_POS_MELREMEX_MoiHoaDonMotPhieu(ByRef DBW As SqlClient.SqlConnection, ByRef mOBjTKTK As BFOTaiKhoanThongKe, dNgayDau As Date, dNgayCuoi As Date, sMaDVCS As String, sMaBoPhan As String, sUserLogin As String, dNgayNight As Date) As Boolean

        Try
            Dim sSlqString As String
            Dim sqlComm As New SqlClient.SqlCommand
            Dim sqlReader As SqlClient.SqlDataReader = Nothing
            sSlqString = "PRIRELOR_MELREMEX_GetMaterialsFromPOS_GetID"
            sqlComm.CommandText = sSlqString
            sqlComm.Connection = DBW
            sqlComm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            sqlComm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            sqlComm.Parameters.AddWithValue("@mvarMaTK", mOBjTKTK.Ma)
            sqlComm.CommandType = CommandType.StoredProcedure
            sqlReader = sqlComm.ExecuteReader()
            Dim hasdata As Boolean = False
            Dim arrIds As New ArrayList
            Do While sqlReader.Read()
                hasdata = True
                Dim Idpk As Integer
                Try
                    ' A NULL ID becomes 0, and a value that cannot convert to Integer is caught
                    ' and set to 0. Only positive IDs are kept, but hasdata stays True either way.
                    ' If no ID survives, the loop below does nothing and the range is still
                    ' flagged at the end.
                    Idpk = IIf(Not IsDBNull(sqlReader.Item(0)), sqlReader.Item(0), 0)
                Catch ex As Exception
                    Idpk = 0
                End Try
                If Idpk > 0 Then arrIds.Add(Idpk)

            Loop
            ' The reader is closed before the per-bill commands, which reuse DBW and each open a
            ' reader of their own.
            sqlReader.Close()
            If Not hasdata Then Exit Function
            For icount As Integer = 0 To arrIds.Count - 1
                Dim ID As Integer = arrIds.Item(icount)
                sSlqString = "PRIRELOR_MELREMEX_GetMaterialsFromPOS_ByID"
                sqlComm = New SqlClient.SqlCommand
                sqlComm.CommandText = sSlqString
                sqlComm.Connection = DBW
                sqlComm.Parameters.AddWithValue("@mvarID", ID)
                sqlComm.CommandType = CommandType.StoredProcedure
                sqlReader = sqlComm.ExecuteReader()

                Dim arrResult As New ArrayList
                Dim sSoHoaDonPOS As String = ""
                Dim hasdataID As Boolean = False
                Do While sqlReader.Read()
                    hasdataID = True
                    Dim outArr(sqlReader.FieldCount - 1) As Object
                    sqlReader.GetValues(outArr)
                    arrResult.Add(outArr)
                    ' Column 4 must hold a non-NULL string, otherwise GetString throws. The last
                    ' row's value is kept as the bill number used in the header description.
                    sSoHoaDonPOS = sqlReader.GetString(4)

                Loop
                sqlReader.Close()
                ' A bill with no lines exits the whole function. Later bills are skipped and the
                ' range is not flagged, while vouchers already sent for earlier bills remain.
                If Not hasdataID Then Exit Function
                ' Connects once per bill. A failed connection exits the function the same way as
                ' an empty bill.
                If ConnectDatabase(ConnectionString) Then
                    Dim dCurdateRef2 As Date
                    Call GetServeDate(dCurdateRef2, DBW)


                    ' Each bill gets its own RecID, so each POS bill becomes a separate ph1500
                    ' voucher.
                    Dim RecID2 As Double = RndID()
                    Dim arrQuery2 As New List(Of String)

                    Dim sDienGiai As String = "Xuất kho cho hóa đơn số " & sSoHoaDonPOS & " ngày " & dNgayNight.Day & "/" & dNgayNight.Month & "/" & dNgayNight.Year
                    ' The voucher number is the literal "PXK", not one produced by
                    ' GetVoucherID_MELREMEX.
                    Dim sSoCT_N2 As String = "PXK"
                    dCurdateRef2 = New Date(dNgayNight.Year, dNgayNight.Month, dNgayNight.Day)
                    PhieuNhap_XuatInsertHeader(arrQuery2, PRIRELOR_MELREMEX_ma_ct.PhieuXuatKho, RecID2, sSoCT_N2, To_ShortDate(dCurdateRef2), sMaBoPhan, sDienGiai, sMaDVCS, "", "", Nothing, "VND", 0, "", "", Nothing, "", sUserLogin)
                    Dim sTaiKhoan As String = mOBjTKTK.MaTK7.Trim
                    Dim sTaiKhoanMatHang As String = mOBjTKTK.MaTK8.Trim

                    Dim sDienGiaiChiTiet As String = "", sTK_GVHB As String = ""
                    Dim bIsTKDoanhThu As Boolean = True
                    Dim sMaVuViec As String = ""
                    Dim sMaKhoanMuc As String = ""
                    Try
                        sMaVuViec = mOBjTKTK.MaVuViec
                        sMaKhoanMuc = mOBjTKTK.MaKhoanMuc

                    Catch

                    End Try
                    If mOBjTKTK.MaTK9.Trim <> "" And mOBjTKTK.MaTK10.Trim <> "" Then _
                        bIsTKDoanhThu = False
                    For Each objList As Object In arrResult
                        Dim dCol_So_Luong As Double = 0, sCol_Ma_NVL As String
                        Dim sCol_ID_POS As String = ""
                        Dim sCol_Ma_MonAn As String = "" : Dim nCol_So_Hoa_Don As Integer

                        nCol_So_Hoa_Don = IIf(IsDBNull(objList(0)), 0, objList(0))
                        dCol_So_Luong = IIf(IsDBNull(objList(1)), 0, objList(1))
                        sCol_Ma_NVL = IIf(IsDBNull(objList(3)), "", objList(3))
                        sCol_ID_POS = IIf(IsDBNull(objList(4)), "", objList(4))
                        sCol_Ma_MonAn = IIf(IsDBNull(objList(5)), "", objList(5))
                        sDienGiaiChiTiet = "Xuất kho cho hoá đơn số " & sCol_ID_POS
                        Dim sMaNhomHang As String = "", sTK_Vat_Tu As String
                        sMaNhomHang = ""
                        sMaNhomHang = GetMaNhom_ByMaHangPRIRELOR(DBW, sCol_Ma_MonAn)
                        If bIsTKDoanhThu = True Then
                            sTK_GVHB = mOBjTKTK.MaTK9.Trim
                        Else
                            If sMaNhomHang.ToUpper = "F" Or sMaNhomHang.ToUpper = "OF" Then
                                sTK_GVHB = mOBjTKTK.MaTK9.Trim
                            Else
                                sTK_GVHB = mOBjTKTK.MaTK10.Trim
                            End If
                        End If

                        'Bo sung trong truong hop khai bao tai khoan doanh thu an mac dinh
                        If sTK_GVHB.Trim = "" Then
                            sTK_GVHB = mOBjTKTK.MaTK9.Trim
                        End If
                        'End
                        sTK_Vat_Tu = ""
                        sTK_Vat_Tu = Get_TK_VT_FROM_MELREMEX(DBW, sCol_Ma_NVL)
                        If sTK_Vat_Tu Is Nothing Then sTK_Vat_Tu = ""
                        If sTK_Vat_Tu.Trim = "" Then
                            sTK_Vat_Tu = sTaiKhoanMatHang
                        End If
                        ' The debit is the whole MaTK7, as in single mode; bills are not split
                        ' into food and beverage.
                        PhieuNhap_XuatInsertDetail(arrQuery2, RecID2, sCol_Ma_NVL, sTK_GVHB, dCol_So_Luong, sDienGiaiChiTiet, sTaiKhoan, sTK_Vat_Tu, , , , , "", sMaVuViec, sMaKhoanMuc, sCol_Ma_MonAn)
                    Next
                    sqlClientQuery(arrQuery2, True, False, True)
                    ' Links only this bill's transaction, by its ID, instead of the whole date
                    ' range.
                    UpdateRecID_PH15_TunhHoaDon(DBW, ID, RecID2)
                Else
                    Exit Function
                End If
            Next

            ' Reached only when every bill was processed without an early exit.
            UpdateDaDinhLuong(DBW, mOBjTKTK, dNgayDau, dNgayCuoi)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "MELREMEX: Tạo phiếu xuất kho", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Flags the range's lines as quantified through PRIRELOR_MELREMEX_UpdateDaDinhLuongPOS. Callers run
    ''' it only after the voucher inserts have been sent.
    ''' </summary>
    Private Function UpdateDaDinhLuong(ByRef DBW As SqlClient.SqlConnection, ByRef mOBjTKTK As BFOTaiKhoanThongKe, dNgayDau As Date, dNgayCuoi As Date) As Boolean
        Try
            Dim sSql As String
            Dim cmd As New SqlClient.SqlCommand
            sSql = "PRIRELOR_MELREMEX_UpdateDaDinhLuongPOS"
            cmd.CommandText = sSql
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmd.Parameters.AddWithValue("@mvarMaTK", mOBjTKTK.Ma)
            cmd.CommandType = CommandType.StoredProcedure
            ' The row count from ExecuteNonQuery is ignored, so a range with no matching lines
            ' still returns True. On error the box is shown and the result stays False.
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "MELREMEX: Cập nhật đã định lượng", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sends the outlet code, the date range and the voucher RecID to
    ''' DATA_FOGiaoDichNhaHang_Update_RecID_PH15. It returns True when the procedure ran, and False
    ''' after showing the error. PH15 is passed ByRef but is not changed here.
    ''' </summary>
    Private Function UpdateRecID_PH15(ByRef DBW As SqlClient.SqlConnection, ByRef mOBjTKTK As BFOTaiKhoanThongKe, dNgayDau As Date, dNgayCuoi As Date, ByRef PH15 As Double) As Boolean
        Try
            Dim sSql As String
            Dim cmd As New SqlClient.SqlCommand
            sSql = "DATA_FOGiaoDichNhaHang_Update_RecID_PH15"
            cmd.CommandText = sSql
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmd.Parameters.AddWithValue("@mvarMaTK", mOBjTKTK.Ma)
            cmd.Parameters.AddWithValue("@RecID_PH15", PH15)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "MELREMEX: Cập nhật PH15", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as UpdateRecID_PH15 but keyed by a single transaction ID, through
    ''' DATA_FOGiaoDichNhaHang_Update_RecID_PH15_byID. The one-voucher-per-bill mode calls it once
    ''' per bill.
    ''' </summary>
    Private Function UpdateRecID_PH15_TunhHoaDon(ByRef DBW As SqlClient.SqlConnection, ByVal nID As Integer, ByRef PH15 As Double) As Boolean
        Try
            Dim sSql As String
            Dim cmd As New SqlClient.SqlCommand
            sSql = "DATA_FOGiaoDichNhaHang_Update_RecID_PH15_byID"
            cmd.CommandText = sSql
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nID)
            cmd.Parameters.AddWithValue("@RecID_PH15", PH15)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "MELREMEX: Cập nhật PH15", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Per-transaction variant. It builds one stock-issue voucher for mObjGiaoDichNhaHang from the
    ''' transaction's detail lines, dated with the server date, and returns the voucher's RecID. It
    ''' returns 0 when ConnectDatabase fails, and also after an exception, because a Double result
    ''' defaults to 0.
    ''' </summary>
    Public Function CreatePhieuXuatKho_POS_MELREMEX(ByRef DBW As SqlClient.SqlConnection, ByRef mOBjTKTK As BFOTaiKhoanThongKe, ByRef mObjGiaoDichNhaHang As BFOGiaoDichNhaHang, sMaDVCS As String, sMaBoPhan As String, sUserLogin As String) As Double

        Try
            If ConnectDatabase(ConnectionString) Then
                Dim dCurdateRef2 As Date
                Call GetServeDate(dCurdateRef2, DBW)


                Dim RecID2 As Double = RndID()
                Dim arrQuery2 As New List(Of String)

                ' The same text, built from the transaction's So, is used as the header
                ' description and as every line's description.
                Dim sDienGiai As String = "Xuất kho cho hoá đơn số " & mObjGiaoDichNhaHang.So
                Dim sSoCT_N2 As String = "PXK"
                PhieuNhap_XuatInsertHeader(arrQuery2, PRIRELOR_MELREMEX_ma_ct.PhieuXuatKho, RecID2, sSoCT_N2, To_ShortDate(dCurdateRef2), sMaBoPhan, sDienGiai, sMaDVCS, "", "", Nothing, "VND", 0, "", "", Nothing, "", sUserLogin)
                Dim objCol As New BFOColChiTietGiaoDichNhaHang
                objCol.DBWork = DBW
                ' Detail lines are loaded by the transaction ID on DBW. A transaction with no
                ' lines still gets its header sent, with no lines under it.
                Call objCol.LoadByParent(mObjGiaoDichNhaHang.ID)
                For Each objCT As BFOChiTietGiaoDichNhaHang In objCol
                    ' Seri supplies the material code and Pos the dish code. Accounts come
                    ' straight from MaTK9, MaTK7 and MaTK8, untrimmed and without the MELREMEX lookup.
                    PhieuNhap_XuatInsertDetail(arrQuery2, RecID2, objCT.Seri, mOBjTKTK.MaTK9, objCT.SoLuong, sDienGiai, mOBjTKTK.MaTK7, mOBjTKTK.MaTK8, , , , , "", "", "", objCT.Pos)
                Next
                sqlClientQuery(arrQuery2, True, False, True)
                ' The stock voucher goes in the second RecID slot with -1 in the first.
                ' CreateHoaDonBanHang_FB_MELREMEX passes them the other way round.
                BFOGiaoDichNhaHang.Update_RecID(DBW, mObjGiaoDichNhaHang.ID, -1, RecID2)
                ' Resolves to the two-argument overload below, which flags only this transaction's
                ' norm lines, not a date range.
                UpdateDaDinhLuong(DBW, mObjGiaoDichNhaHang.ID)
                Return RecID2
            Else
                Return 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "MELREMEX: Tạo phiếu xuất kho", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function UpdateDaDinhLuong(ByRef DBW As SqlClient.SqlConnection, ByRef nIDGiaoDichNhaHang As Integer) As Boolean
        Try
            Dim sSql As String
            Dim cmd As New SqlClient.SqlCommand
            ' The Integer ID is concatenated into the SQL text; for example, 42 gives "... Where
            ' Parent=42". Every row with that Parent is set, and matching zero rows is not an
            ' error.
            sSql = "Update  dbo.DATA_FOChiTietDinhMucNhaHang SET dbo.DATA_FOChiTietDinhMucNhaHang.DaDinhLuong=1 Where Parent=" & nIDGiaoDichNhaHang
            cmd.CommandText = sSql
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "MELREMEX: Cập nhật đã định lượng", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds a receipt voucher. It writes a "PTT" header in ph1100 that uses the server date for
    ''' both ngay_ct and ngay_ht, plus one ph1101 line for TongSoThucThu_VND with MaTK5 as debit and
    ''' MaTK6 as credit. It returns the RecID, or 0 after a connection-failure message or an
    ''' exception.
    ''' </summary>
    Public Function CreateHoaDonBanHang_FB_MELREMEX(ByRef DBW As SqlClient.SqlConnection, ByRef mOBjTKTK As BFOTaiKhoanThongKe, ByRef mObjGiaoDichNhaHang As BFOGiaoDichNhaHang, sMaDVCS As String, sMaBoPhan As String, sUserLogin As String) As Double
        Try
            If ConnectDatabase(ConnectionString) Then
                Dim dCurdateRef As Date
                Call GetServeDate(dCurdateRef, DBW)
                Dim sDienGiai As String = "", sSoCT As String = "", sTK_Khach_Hang As String = "", sTK_Doanh_Thu As String = ""
                Dim RecID As Double = RndID()
                Dim arrQuery As New List(Of String)
                sDienGiai = "Thu tiền theo bill số "
                sSoCT = "PTT"
                sTK_Khach_Hang = ""
                sTK_Khach_Hang = mOBjTKTK.MaTK6.Trim
                sTK_Doanh_Thu = ""
                sTK_Doanh_Thu = mOBjTKTK.MaTK5.Trim
                PhieuThuInsertHeader(arrQuery, RecID, sSoCT, To_ShortDate(dCurdateRef), To_ShortDate(dCurdateRef), "", sDienGiai, sMaDVCS)
                PhieuThuInsertDetail(arrQuery, RecID, sTK_Doanh_Thu, sTK_Khach_Hang, mObjGiaoDichNhaHang.TongSoThucThu_VND, sDienGiai)
                sqlClientQuery(arrQuery, True, False, True)
                ' The receipt RecID goes in the first slot with -1 in the second, the reverse of
                ' the per-transaction CreatePhieuXuatKho_POS_MELREMEX overload.
                BFOGiaoDichNhaHang.Update_RecID(DBW, mObjGiaoDichNhaHang.ID, RecID, -1)
                Return RecID
            Else
                MessageBox.Show("Not Connect to MELREMEX", "MELREMEX Intergrated", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "MELREMEX: Tạo hoá đơn bán hàng", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Sub New()
        MyBase.New()

        ' Both string fields start as "", so ConnectionString and MELREMEX_Database_Name never
        ' return Nothing before they are set.
        mvarConnectionString = ""
        mvarConnectionString = ""
        mvarMELREMEX_Database_Name = ""
    End Sub

    ''' <summary>
    ''' Connects with the connection string passed in, not the ConnectionString property, and sends
    ''' the list in one sqlClientQuery call. When the connection fails, the result is left at False.
    ''' </summary>
    Public Function ExecQuery(ByVal arrQuery As Generic.List(Of [String]), ByVal connecttionString As String) As Boolean

        If ConnectDatabase(connecttionString) Then
            ExecQuery = sqlClientQuery(arrQuery, True, False, True)
        End If

    End Function
    ''' <summary>
    ''' Appends one INSERT into ph1100 to arrQuery; nothing runs until the list is sent. ma_ct
    ''' starts as "PTT", and the kinds the Select does not list (PhieuNhapKho and PhieuXuatKho) keep
    ''' it. PhieuKeToan and HoaDonDichVuBanRa both map to "PKT".
    ''' </summary>
    Public Function PhieuThuInsertHeader(ByRef arrQuery As List(Of String), ByRef RecID As Double, _
                            ByVal so_ct As String, _
                            ByVal ngay_ct As Date, _
                            ByVal optional_ngay_lap_chung_tu As Date, _
                            ByVal ma_bo_phan As String, _
                            ByVal dien_giai As String, _
                            ByVal madvcs As String _
                            , Optional ByVal nguoi_tt As String = "" _
                            , Optional ByVal ma_nt As String = "VND" _
                            , Optional ByVal ty_gia As Double = 0 _
                          , Optional ByVal nLoaiPhieu As PRIRELOR_MELREMEX_ma_ct = PRIRELOR_MELREMEX_ma_ct.PhieuThuTien) As Boolean
        Dim ma_ct As String = "PTT"
        Select Case nLoaiPhieu
            Case PRIRELOR_MELREMEX_ma_ct.PhieuThuTien
                ma_ct = "PTT"
            Case PRIRELOR_MELREMEX_ma_ct.PhieuKeToan
                ma_ct = "PKT"
            Case PRIRELOR_MELREMEX_ma_ct.HoaDonDichVuBanRa
                ma_ct = "PKT"
            Case PRIRELOR_MELREMEX_ma_ct.GiayBaoCo
                ma_ct = "GBC"
            Case PRIRELOR_MELREMEX_ma_ct.PhieuChiTien
                ma_ct = "PCT"
            Case PRIRELOR_MELREMEX_ma_ct.HoaDonBanHang
                ma_ct = "HDBH"
        End Select
        With New CreateQuery("ph1100")
            .addParam("so_ct", so_ct)
            .addParam("ngay_ct", ngay_ct, True)
            .addParam("ngay_ht", optional_ngay_lap_chung_tu, True) ' optional
            .addParam("ma_bo_phan", ma_bo_phan)
            .addParam("nguoi_tt", nguoi_tt)
            .addParam("ma_nt", ma_nt)
            .addParam("ty_gia", ty_gia)
            .addParam("dien_giai", dien_giai)
            .addParam("Release", 0)
            .addParam("ma_ct", ma_ct)
            ' Only HoaDonDichVuBanRa gets a han_tt column, and its value is a fixed date, not a
            ' parameter.
            If nLoaiPhieu = PRIRELOR_MELREMEX_ma_ct.HoaDonDichVuBanRa Then
                .addParam("han_tt", New Date(2000, 1, 1), True)
            End If
            ' The Direct value is placed in the statement as SQL expression text, so GETDATE is
            ' evaluated on the server when the statement runs. Single quotes in the user name are
            ' doubled so the name stays inside its N'...' literal; a ' in the name becomes ''.
            .addParam("info", "N'Ngày tạo: ' + CAST(GETDATE() AS NVARCHAR) + N'. Bởi: " & _
                              GlobalParams.UN(False).Replace("'", "''") & "'", CreateQuery.DataType.Direct)

            .addParam("madvcs", madvcs)
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateInsertQuery(True))
        End With
        Return True
    End Function

    ''' <summary>
    ''' Appends an UPDATE of the ph1100 row that matches RecID, rewriting every listed column
    ''' including RecID itself. ma_ct is always "PTT" here, whatever kind the row had before.
    ''' </summary>
    Public Function PhieuThuUpdateHeader(ByRef arrQuery As List(Of String), ByRef RecID As Double, _
                     ByVal so_ct As String, _
                     ByVal ngay_ct As Date, _
                     ByVal optional_ngay_lap_chung_tu As Date, _
                     ByVal ma_bo_phan As String, _
                     ByVal dien_giai As String, _
                     ByVal madvcs As String _
                     , Optional ByVal nguoi_tt As String = "" _
                     , Optional ByVal ma_nt As String = "VND" _
                     , Optional ByVal ty_gia As Double = 0) As Boolean
        With New CreateQuery("ph1100")
            .addParam("so_ct", so_ct)
            .addParam("ngay_ct", ngay_ct, True)
            .addParam("ngay_ht", optional_ngay_lap_chung_tu, True) ' optional
            .addParam("ma_bo_phan", ma_bo_phan)
            .addParam("nguoi_tt", nguoi_tt)
            .addParam("ma_nt", ma_nt)
            .addParam("ty_gia", ty_gia)
            .addParam("dien_giai", dien_giai)
            .addParam("Release", 0)
            .addParam("ma_ct", "PTT")
            .addParam("info", "N'Ngày tạo: ' + CAST(GETDATE() AS NVARCHAR) + N'. Bởi: " & _
                              GlobalParams.UN(False).Replace("'", "''") & "'", CreateQuery.DataType.Direct)

            .addParam("madvcs", madvcs)
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateUpdateQuery("RecID=" & RecID, True))
        End With
        Return True
    End Function
    ''' <summary>
    ''' Unlike the builders, this runs its DELETE at once on the connection passed in, with no Try,
    ''' so errors reach the caller. The statement names only ph1100, so it removes header rows by
    ''' RecID.
    ''' </summary>
    Public Function PhieuThuDeleteHeader(ByRef SQLOpenMELREMEX As SqlClient.SqlConnection, ByVal RecID As Double) As Boolean
        Dim cmdUpdate As New SqlClient.SqlCommand
        Dim sSlqString As String = ""
        sSlqString = "DELETE FROM ph1100 WHERE RecID=" & RecID
        cmdUpdate.CommandText = sSlqString
        cmdUpdate.Connection = SQLOpenMELREMEX
        cmdUpdate.CommandType = CommandType.Text
        cmdUpdate.ExecuteNonQuery()
        cmdUpdate = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Appends an INSERT of one VAT invoice row into ph1300 for the voucher RecID. mau_so defaults
    ''' to "02/GTGT", and KyHieuMauHoaDon comes from the caller.
    ''' </summary>
    Public Shared Sub PhieuThuInsertDetail_GTGT(ByRef arrQuery As List(Of String), ByVal RecID As Double, _
                       ByVal ten_hh_dv As String, _
                       ByVal tien_dt As Double, _
                       ByVal pt_thue As String, _
                       ByVal tien As Double, _
                       ByVal ngay_hd As Date, _
                       ByVal tk_no As String, _
                       ByVal tk_co As String, _
                       ByVal dien_giai As String, _
                       ByVal ma_kh As String, _
                        Optional ByVal mau_so As String = "02/GTGT", _
                       Optional ByVal so_serial As String = "", _
                       Optional ByVal so_hd As String = "", _
                       Optional ByVal don_gia As Double = 0, _
                       Optional ByVal so_luong As Double = 0, _
                       Optional ByVal dvt1 As String = "", _
                       Optional ByVal hinh_thuc_thanh_toan As String = "", _
                       Optional ByVal tai_khoan_thanh_toan As String = "", _
                       Optional ByVal KyHieuMauHoaDon As String = "", _
                        Optional ByVal ten_kh1 As String = "", _
                        Optional ByVal ms_thue1 As String = "", _
                        Optional ByVal dia_chi1 As String = "")
        With New CreateQuery("ph1300")
            .addParam("ten_hh_dv", ten_hh_dv)
            .addParam("tien_dt", tien_dt)
            .addParam("pt_thue", pt_thue)
            .addParam("tien", tien)
            .addParam("dien_giai", dien_giai)
            .addParam("mau_so", mau_so)
            .addParam("so_serial", so_serial)
            .addParam("so_hd", so_hd)
            .addParam("ngay_hd", ngay_hd, True)
            .addParam("ma_kh", ma_kh)
            .addParam("don_gia", don_gia)
            .addParam("so_luong", so_luong)
            .addParam("dvt1", dvt1)
            .addParam("hinh_thuc_thanh_toan", hinh_thuc_thanh_toan)
            .addParam("tai_khoan_thanh_toan", tai_khoan_thanh_toan)
            .addParam("KyHieuMauHoaDon", KyHieuMauHoaDon)
            .addParam("ten_kh1", ten_kh1)
            .addParam("ms_thue1", ms_thue1)
            .addParam("dia_chi1", dia_chi1)

            .addParam("tk_no", tk_no)
            .addParam("tk_co", tk_co)
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateInsertQuery(True))
        End With

    End Sub
    ''' <summary>
    ''' Writes the same ph1300 row as PhieuThuInsertDetail_GTGT, with every value required, except
    ''' KyHieuMauHoaDon, which is always "FO".
    ''' </summary>
    Public Shared Sub Insert_VAT(ByRef arrQuery As List(Of String), ByVal RecID As Double, _
                       ByVal mau_so As String, _
                       ByVal so_serial As String, _
                       ByVal ngay_hd As Date, _
                       ByVal ma_kh As String, _
                       ByVal ten_kh1 As String, _
                       ByVal ms_thue1 As String, _
                       ByVal dia_chi1 As String, _
                       ByVal hinh_thuc_thanh_toan As String, _
                       ByVal tai_khoan_thanh_toan As String, _
                       ByVal tk_no As String, _
                       ByVal tk_co As String, _
                       ByVal tien_dt As Double, _
                       ByVal pt_thue As String, _
                       ByVal tien As Double, _
                       ByVal dien_giai As String, _
                       ByVal ten_hh_dv As String, _
                       ByVal don_gia As Double, _
                       ByVal so_luong As Double, _
                       ByVal dvt1 As String)
        With New CreateQuery("ph1300")
            .addParam("mau_so", mau_so)
            .addParam("so_serial", so_serial)
            .addParam("ngay_hd", ngay_hd, True)
            .addParam("dia_chi1", dia_chi1)
            .addParam("ma_kh", ma_kh)
            .addParam("ten_kh1", ten_kh1)
            .addParam("ms_thue1", ms_thue1)
            .addParam("hinh_thuc_thanh_toan", hinh_thuc_thanh_toan)
            .addParam("tai_khoan_thanh_toan", tai_khoan_thanh_toan)
            .addParam("tk_no", tk_no)
            .addParam("tk_co", tk_co)
            .addParam("tien_dt", tien_dt)
            .addParam("pt_thue", pt_thue)
            .addParam("tien", tien)
            .addParam("dien_giai", dien_giai)
            .addParam("ten_hh_dv", ten_hh_dv)
            .addParam("don_gia", don_gia)
            .addParam("so_luong", so_luong)
            .addParam("dvt1", dvt1)
            .addParam("KyHieuMauHoaDon", "FO")
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateInsertQuery(True))
        End With

    End Sub
    ''' <summary>
    ''' Appends one ph1301 item line for RecID. tien_dt is don_gia times so_luong. The fee,
    ''' import-tax and TTDB rates are the zero constants above, so those amounts are 0 and the
    ''' pre-tax total equals tien_dt. Example: 50000 × 3 with pt "10" gives tien_dt 150000,
    ''' tong_tien_truoc_thue 150000 and tien_thue 15000.
    ''' </summary>
    Public Shared Sub Insert_VAT_ChiTietHangHoa(ByRef arrQueryDetails As List(Of String), ByVal RecID As Double, _
                                             ByVal ma_vt As String, _
                                             ByVal ten_vt As String, _
                                             ByVal dvt_details As String, _
                                             ByVal don_gia_details As Double, _
                                             ByVal so_luong_details As Double, _
                                             ByVal pt_thue_details As String, _
                                             Optional ByVal ghi_chu As String = "")
        With New CreateQuery("ph1301")
            Const phan_tram_thue_TNK As Double = 0
            Const phan_tram_thue_TTDB As Double = 0
            Const phan_tram_phi_dich_vu As Double = 0
            .addParam("ma_vt", ma_vt)
            .addParam("ten_vt", ten_vt)
            .addParam("dvt", dvt_details)
            .addParam("ten_vt1", ten_vt)
            .addParam("dvt1", dvt_details)
            .addParam("don_gia", don_gia_details)
            .addParam("so_luong", so_luong_details)
            .addParam("tien_dt", (don_gia_details * so_luong_details))
            .addParam("ma_thue", pt_thue_details)
            ' Val reads only the leading number, so "10" and "10%" both give 10, and text with no
            ' leading digits gives 0.
            .addParam("phan_tram_thue", Val(pt_thue_details))
            .addParam("phan_tram_phi_dich_vu", 0)
            .addParam("phan_tram_thue_nhap_khau", 0)
            .addParam("phan_tram_thue_TTDB", 0)
            Dim _tien_phi_dich_vu As Double = (phan_tram_phi_dich_vu * don_gia_details * so_luong_details) / 100
            .addParam("tien_phi_dich_vu", _tien_phi_dich_vu)
            Dim _tien_thue_nhap_khau As Double = ((don_gia_details * so_luong_details + _tien_phi_dich_vu) * phan_tram_thue_TNK) / 100
            .addParam("tien_thue_nhap_khau", _tien_thue_nhap_khau)
            Dim _tien_thue_TTDB As Double = ((don_gia_details * so_luong_details + _tien_phi_dich_vu + _tien_thue_nhap_khau) * phan_tram_thue_TTDB) / 100
            .addParam("tien_thue_TTDB", _tien_thue_TTDB)
            Dim _tong_tien_truoc_thue As Double = don_gia_details * so_luong_details + _tien_phi_dich_vu + _tien_thue_nhap_khau + _tien_thue_TTDB
            .addParam("tong_tien_truoc_thue", _tong_tien_truoc_thue)
            ' Math.Max keeps a negative rate from producing negative tax. For example, pt "-1"
            ' stores phan_tram_thue -1 but tien_thue 0.
            .addParam("tien_thue", _tong_tien_truoc_thue * Math.Max(0, Val(pt_thue_details)) / 100)
            .addParam("note", ghi_chu)
            .addParam("RecID", RecID)
            arrQueryDetails.Add(.CreateInsertQuery(True))

        End With
    End Sub
    ''' <summary>
    ''' Appends one ph1101 line for RecID. tien is the amount, tien_nt and ty_gia_hach_toan default
    ''' to 0, and ma_km and ma_vv stay empty unless given.
    ''' </summary>
    Public Sub PhieuThuInsertDetail(ByRef arrQuery As List(Of String), ByVal RecID As Double, _
                          ByVal tk_no As String, _
                          ByVal tk_co As String, _
                          ByVal tien As Double, _
                          ByVal dien_giai As String, _
                          Optional ByVal ma_kh As String = "", _
                          Optional ByVal tien_nt As Double = 0, _
                          Optional ByVal ty_gia_hach_toan As Double = 0, _
                          Optional ByVal tk_chenh_lech_ty_gia As String = "", _
                          Optional ByVal Ma_KhoanMuc As String = "", _
                          Optional ByVal Ma_VV As String = "")
        With New CreateQuery("ph1101")
            .addParam("tk_no", tk_no)
            .addParam("tk_co", tk_co)
            .addParam("tien_nt", tien_nt)
            .addParam("ty_gia_hach_toan", ty_gia_hach_toan)
            .addParam("tk_chenh_lech_ty_gia", tk_chenh_lech_ty_gia)
            .addParam("tien", tien)
            .addParam("dien_giai", dien_giai)
            .addParam("ma_kh", ma_kh)
            .addParam("ma_km", Ma_KhoanMuc)
            .addParam("ma_vv", Ma_VV)
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateInsertQuery(True))
        End With
    End Sub
    ''' <summary>
    ''' Appends an UPDATE of ph1101 filtered only by RecID, so every line of that voucher receives
    ''' these same values. ma_km and ma_vv are not written.
    ''' </summary>
    Public Sub PhieuThuUpdateDetail(ByRef arrQuery As List(Of String), ByVal RecID As Double, _
                         ByVal tk_no As String, _
                         ByVal tk_co As String, _
                         ByVal tien As Double, _
                         ByVal dien_giai As String, _
                         Optional ByVal ma_kh As String = "", _
                         Optional ByVal tien_nt As Double = 0, _
                         Optional ByVal ty_gia_hach_toan As Double = 0, _
                         Optional ByVal tk_chenh_lech_ty_gia As String = "")
        With New CreateQuery("ph1101")
            .addParam("tk_no", tk_no)
            .addParam("tk_co", tk_co)
            .addParam("tien_nt", tien_nt)
            .addParam("ty_gia_hach_toan", ty_gia_hach_toan)
            .addParam("tk_chenh_lech_ty_gia", tk_chenh_lech_ty_gia)
            .addParam("tien", tien)
            .addParam("dien_giai", dien_giai)
            .addParam("ma_kh", ma_kh)
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateUpdateQuery("RecID=" & RecID, True))
        End With
    End Sub
    ''' <summary>
    ''' Runs a DELETE at once on the connection passed in, with no Try. The statement names only
    ''' ph1500, so it removes header rows by RecID.
    ''' </summary>
    Public Function PhieuNhap_XuatDeleteHeader(ByRef SQLOpenMELREMEX As SqlClient.SqlConnection, ByVal RecID As Double) As Boolean
        Dim cmdUpdate As New SqlClient.SqlCommand
        Dim sSlqString As String = ""
        sSlqString = "DELETE FROM ph1500 WHERE RecID=" & RecID
        cmdUpdate.CommandText = sSlqString
        cmdUpdate.Connection = SQLOpenMELREMEX
        cmdUpdate.CommandType = CommandType.Text
        cmdUpdate.ExecuteNonQuery()
        cmdUpdate = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Appends one INSERT into ph1500 for RecID. ma_ct is "HDBH", "PNKTP" or, for any other kind
    ''' including PhieuXuatKho, "PXKTP".
    ''' </summary>
    Public Function PhieuNhap_XuatInsertHeader(ByRef arrQuery As List(Of String), ByVal MaChungTu As PRIRELOR_MELREMEX_ma_ct, _
                         ByRef RecID As Double, _
                         ByVal so_ct As String, _
                         ByVal ngay_ct As Date, _
                         ByVal ma_bo_phan As String, _
                         ByVal dien_giai As String, _
                         ByVal madvcs As String, _
                         ByVal ma_kh As String, _
                         Optional ByVal nguoi_tt As String = "", _
                         Optional ByVal han_tt As Date = Nothing, _
                         Optional ByVal ma_nt As String = "VND", _
                         Optional ByVal ty_gia As Double = 0, _
                         Optional ByVal so_hd As String = "", _
                         Optional ByVal so_seri As String = "", _
                         Optional ByVal ngay_hoa_don As Date = Nothing, _
                         Optional ByVal ma_lo_hang As String = "", _
                         Optional ByVal NhanVienBanHang As String = "") As Boolean
        With New CreateQuery("ph1500")
            .addParam("so_hd", so_hd)
            .addParam("so_seri", so_seri)

            ' An omitted Date argument is Nothing, which for a Date means its default value. The
            ' comparison is then False, so the column is left out of the statement instead of
            ' being written with that default.
            If ngay_hoa_don <> Nothing Then
                .addParam("ngay_hoa_don", ngay_hoa_don, True)
            End If


            .addParam("so_ct", so_ct)
            .addParam("ngay_ct", ngay_ct, True)

            .addParam("ma_nt", ma_nt)
            .addParam("ty_gia", ty_gia)
            .addParam("dien_giai", dien_giai)
            .addParam("Release", 0)
            .addParam("ma_kh", ma_kh)
            .addParam("nguoi_tt", nguoi_tt)
            ' Same rule for han_tt. The callers in this class pass Nothing, so their headers carry
            ' no han_tt column.
            If han_tt <> Nothing Then
                .addParam("han_tt", han_tt, True)
            End If

            .addParam("ma_bo_phan", ma_bo_phan)
            .addParam("ma_lo_hang", ma_lo_hang)
            .addParam("nv_bh", NhanVienBanHang)

            If MaChungTu = PRIRELOR_MELREMEX_ma_ct.HoaDonBanHang Then
                .addParam("ma_ct", "HDBH")
            Else
                If MaChungTu = PRIRELOR_MELREMEX_ma_ct.PhieuNhapKho Then .addParam("ma_ct", "PNKTP") Else .addParam("ma_ct", "PXKTP")

            End If

            .addParam("info", "N'Ngày tạo: ' + CAST(GETDATE() AS NVARCHAR) + N'. Bởi: " & _
                             GlobalParams.UN(False).Replace("'", "''") & "'", CreateQuery.DataType.Direct)

            .addParam("madvcs", madvcs)
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateInsertQuery(True))
        End With
        Return True
    End Function
    ''' <summary>
    ''' Same columns as PhieuNhap_XuatInsertHeader, but as an UPDATE of the ph1500 row whose RecID
    ''' matches.
    ''' </summary>
    Public Function PhieuNhap_XuatUpdateHeader(ByRef arrQuery As List(Of String), ByVal MaChungTu As PRIRELOR_MELREMEX_ma_ct, _
                                     ByRef RecID As Double, _
                                     ByVal so_ct As String, _
                                     ByVal ngay_ct As Date, _
                                     ByVal ma_bo_phan As String, _
                                     ByVal dien_giai As String, _
                                     ByVal madvcs As String, _
                                     ByVal ma_kh As String, _
                                     Optional ByVal nguoi_tt As String = "", _
                                     Optional ByVal han_tt As Date = Nothing, _
                                     Optional ByVal ma_nt As String = "VND", _
                                     Optional ByVal ty_gia As Double = 0, _
                                     Optional ByVal so_hd As String = "", _
                                     Optional ByVal so_seri As String = "", _
                                     Optional ByVal ngay_hoa_don As Date = Nothing, _
                                     Optional ByVal ma_lo_hang As String = "", _
                                         Optional ByVal NhanVienBanHang As String = "") As Boolean
        With New CreateQuery("ph1500")
            .addParam("so_hd", so_hd)
            .addParam("so_seri", so_seri)

            If ngay_hoa_don <> Nothing Then
                .addParam("ngay_hoa_don", ngay_hoa_don, True)
            End If


            .addParam("so_ct", so_ct)
            .addParam("ngay_ct", ngay_ct, True)

            .addParam("ma_nt", ma_nt)
            .addParam("ty_gia", ty_gia)
            .addParam("dien_giai", dien_giai)
            .addParam("Release", 0)
            .addParam("ma_kh", ma_kh)
            .addParam("nguoi_tt", nguoi_tt)
            If han_tt <> Nothing Then
                .addParam("han_tt", han_tt, True)
            End If
            .addParam("ma_bo_phan", ma_bo_phan)
            .addParam("ma_lo_hang", ma_lo_hang)
            .addParam("nv_bh", NhanVienBanHang)
            If MaChungTu = PRIRELOR_MELREMEX_ma_ct.HoaDonBanHang Then
                .addParam("ma_ct", "HDBH")
            Else
                If MaChungTu = PRIRELOR_MELREMEX_ma_ct.PhieuNhapKho Then .addParam("ma_ct", "PNKTP") Else .addParam("ma_ct", "PXKTP")

            End If

            .addParam("info", "N'Ngày tạo: ' + CAST(GETDATE() AS NVARCHAR) + N'. Bởi: " & _
                             GlobalParams.UN(False).Replace("'", "''") & "'", CreateQuery.DataType.Direct)

            .addParam("madvcs", madvcs)
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateUpdateQuery("RecID=" & RecID, True))
        End With
        Return True
    End Function
    ''' <summary>
    ''' Appends one ph1501 line, tied to its header by RecID. Positional callers must keep the order
    ''' ma_vt, ma_kho, so_luong, dien_giai, tk_no, tk_co. In this class's stock-issue calls, the
    ''' ma_kho slot receives the MaTK9 or MaTK10 account value.
    ''' </summary>
    Public Function PhieuNhap_XuatInsertDetail(ByRef arrQuery As List(Of String), _
                         ByRef RecID As Double, _
                         ByVal ma_vt As String, _
                         ByVal ma_kho As String, _
                         ByVal so_luong As Double, _
                         ByVal dien_giai As String, _
                         ByVal tk_no_KhaiBao_thuong_la_154 As String, _
                         ByVal tk_co_tai_khoan_vat_tu As String, _
                         Optional ByVal gia_ban As Double = 0, _
                         Optional ByVal tien_ban As Double = 0, _
                         Optional ByVal gia_ban_nt As Double = 0, _
                         Optional ByVal tien_ban_nt As Double = 0, _
                         Optional ByVal so_hopdong As String = "", _
                         Optional ByVal ma_vu_viec As String = "", _
                         Optional ByVal ma_khoan_muc As String = "", _
                         Optional ByVal ma_mon_an As String = "") As Boolean
        With New CreateQuery("ph1501")
            .addParam("ma_vt", ma_vt)
            .addParam("ma_mon_an", ma_mon_an)
            .addParam("ma_kho", ma_kho)
            .addParam("so_luong", so_luong)
            .addParam("gia_ban", gia_ban)
            .addParam("tien_ban", tien_ban)
            .addParam("gia_ban_nt", gia_ban_nt)
            .addParam("tien_ban_nt", tien_ban_nt)
            .addParam("dien_giai", dien_giai)
            .addParam("tk_no", tk_no_KhaiBao_thuong_la_154)
            .addParam("tk_co", tk_co_tai_khoan_vat_tu)
            .addParam("so_hopdong", so_hopdong)
            .addParam("ma_vv", ma_vu_viec)
            .addParam("ma_km", ma_khoan_muc)
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateInsertQuery(True))
        End With
        Return True
    End Function
    ''' <summary>
    ''' Appends an UPDATE of ph1501 filtered only by RecID, so every line of the voucher gets this
    ''' one material, quantity and pair of accounts.
    ''' </summary>
    Public Function PhieuNhap_XuatUpdateDetail(ByRef arrQuery As List(Of String), _
                        ByRef RecID As Double, _
                    ByVal ma_vt As String, _
                    ByVal ma_kho As String, _
                    ByVal so_luong As Double, _
                    ByVal dien_giai As String, _
                    ByVal tk_no_KhaiBao_thuong_la_154 As String, _
                    ByVal tk_co_tai_khoan_vat_tu As String, _
                    Optional ByVal gia_ban As Double = 0, _
                    Optional ByVal tien_ban As Double = 0, _
                    Optional ByVal gia_ban_nt As Double = 0, _
                    Optional ByVal tien_ban_nt As Double = 0, _
                    Optional ByVal so_hopdong As String = "", _
                    Optional ByVal ma_vu_viec As String = "", _
                    Optional ByVal ma_khoan_muc As String = "", _
                    Optional ByVal ma_mon_an As String = "") As Boolean
        With New CreateQuery("ph1501")
            .addParam("ma_vt", ma_vt)
            .addParam("ma_mon_an", ma_mon_an)
            .addParam("ma_kho", ma_kho)
            .addParam("so_luong", so_luong)
            .addParam("gia_ban", gia_ban)
            .addParam("tien_ban", tien_ban)
            .addParam("gia_ban_nt", gia_ban_nt)
            .addParam("tien_ban_nt", tien_ban_nt)
            .addParam("dien_giai", dien_giai)
            .addParam("tk_no", tk_no_KhaiBao_thuong_la_154)
            .addParam("tk_co", tk_co_tai_khoan_vat_tu)
            .addParam("so_hopdong", so_hopdong)
            .addParam("ma_vv", ma_vu_viec)
            .addParam("ma_km", ma_khoan_muc)
            .addParam("RecID", RecID)
            arrQuery.Add(.CreateUpdateQuery("RecID=" & RecID, True))
        End With
        Return True
    End Function
End Class
