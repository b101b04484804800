' Dialog for entering or editing a laundry voucher for an in-house guest. A grid lists each
' laundry item with quantity columns for laundry, dry cleaning and pressing, and each edit there
' recomputes the row totals and the voucher amounts. PrepareGrid builds the columns,
' PrepareControls adds one row per item in ColHangHoa, and ShowColChiTiet copies an existing
' voucher's details back into those rows, so they must run in that order. On OK, CheckValid,
' GetDataOnGrid and TakeObject turn the form into mvarObjCurrent's details, the stored details are
' replaced, and the voucher may be saved and posted to a folio. mvarInputData chooses between
' batch entry, where each voucher is added to Col and a new one is started, and editing one
' voucher, which closes the dialog.
Imports System.Threading
Imports System.Globalization
Imports BFOGuest05.BFOGuest
Imports BHSKPColQuanAoGiatLa.BHSKPQuanAoGiatLa
Imports System.Data.SqlClient
Friend Class frmGiaoDichQAGL
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Culture name applied to the UI thread before the form's controls are built.
    ''' </summary>
    Dim sPreferredUICulture As String
    ''' <summary>
    ''' Takes the culture name from IxdaLio.BNHDefineApps.ReadRegistryKeyLangauge. The culture is
    ''' set before InitializeComponent so that any culture-specific resources loaded there follow
    ''' it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '----------------------
        sPreferredUICulture = IxdaLio.BNHDefineApps.ReadRegistryKeyLangauge

        ' A name that CultureInfo rejects throws here, and the catch sets the fallback culture so
        ' the form is still built.
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try

        '-----------------------

        Xceed.Grid.Licenser.LicenseKey = "XCEED-GRID-LICENSE-KEY"

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Same setup as the parameterless constructor, but the caller supplies the culture name. The
    ''' name is only read, even though it is passed ByRef.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        MyBase.New()
        sPreferredUICulture = sUI
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try

        '-----------------------

        Xceed.Grid.Licenser.LicenseKey = "XCEED-GRID-LICENSE-KEY"

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The voucher being edited. Every button, validation and total works on it, and in batch mode
    ''' cmdOk_Click replaces it with a new instance after each save.
    ''' </summary>
    Dim mvarObjCurrent As BFOGiaoDichQAGL
    Dim mvarIsSaveInput As Boolean
    '-------------------------------------------------------------------------------------------------
    Dim mvarDiscountDefault As Double = 0
    ''' <summary>
    ''' When True, CheckValid rejects an empty voucher number, and the batch save in cmdOk_Click no
    ''' longer fills the number from GetMaxID.
    ''' </summary>
    Public IsRequireVoucherNo As Boolean = False
    ''' <summary>
    ''' After a batch save, True starts the next voucher with no room (Parent 0 and an empty room
    ''' box). False keeps the same in-house parent for the next entry.
    ''' </summary>
    Public bFromHSKP As Boolean = True
    Public mObjInHouseMini As BFOInHouseRoom05.BFOInHouseMini
    ''' <summary>
    ''' Read by the recalculation in txtDonGia_TextChanged: mvarIsSC adds the service charge and
    ''' mvarIsVAT adds VAT.
    ''' </summary>
    Dim mvarIsVAT, mvarIsSC As Boolean

    Public Property IsVAT() As Boolean
        Get
            Return mvarIsVAT
        End Get
        Set(ByVal Value As Boolean)
            mvarIsVAT = Value
        End Set
    End Property
    Public Property IsSC() As Boolean
        Get
            Return mvarIsSC
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSC = Value
        End Set
    End Property


    '-------------------------------------------------------------------------------------------------
    Dim mvarIsMustInputDetails As Boolean
    ''' <summary>
    ''' When True and the voucher is not marked free of charge, cmdOk_Click refuses a voucher that
    ''' has no detail lines.
    ''' </summary>
    Public Property IsMustInputDetails() As Boolean
        Get
            Return mvarIsMustInputDetails
        End Get
        Set(ByVal Value As Boolean)
            mvarIsMustInputDetails = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------
    Dim mvarObjectParent As BFOInHouseRoom05.BFOInHouseMini
    ''' <summary>
    ''' The in-house guest record the voucher is charged to. It is replaced by PrepareControls, by
    ''' the room box losing focus, and by a choice in the guest combo. cmdOk_Click reads its ID and
    ''' GuestID.
    ''' </summary>
    Public Property ObjectParent() As BFOInHouseRoom05.BFOInHouseMini
        Get
            Return mvarObjectParent
        End Get
        Set(ByVal Value As BFOInHouseRoom05.BFOInHouseMini)
            mvarObjectParent = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------
    Dim mvarGuest As BFOGuest05.BFOGuest
    Public Property Guest() As BFOGuest05.BFOGuest
        Get
            Return mvarGuest
        End Get
        Set(ByVal Value As BFOGuest05.BFOGuest)
            mvarGuest = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------
    Dim mvarColHangHoa As BHSKPColQuanAoGiatLa
    ''' <summary>
    ''' Item catalogue. PrepareControls adds one grid row per item, and the detail editors open from
    ''' the list view receive it as well.
    ''' </summary>
    Public Property ColHangHoa() As BHSKPColQuanAoGiatLa
        Get
            Return mvarColHangHoa
        End Get
        Set(ByVal Value As BHSKPColQuanAoGiatLa)
            mvarColHangHoa = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------
    Private mvarColParent As BFOInHouseRoom05.BFOColInHouseMini

    '-------------------------------------------------------------------------------------------------
    Public Property DiscountDefault() As Double
        Get
            Return mvarDiscountDefault
        End Get
        Set(ByVal Value As Double)
            mvarDiscountDefault = Value
        End Set
    End Property
    '-------------------------------------------------------------------------------------------------

    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------

    Public Property mObject() As BFOGiaoDichQAGL
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BFOGiaoDichQAGL)
            mvarObjCurrent = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------
    Private Function CheckValid() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If IsRequireVoucherNo = True And txtSo.Text.Trim = "" Then
                MessageBox.Show("Voucher Number is not correct!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtSo.Select()
                Return False
            End If
            If txtRoomNo.Text.Trim = "" Then
                MessageBox.Show("Room Number is not correct!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRoomNo.Select()
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Dim sError As String
        ' An empty date passes. Text that cannot be converted to a Date jumps to ErrHandler, which
        ' reports it under Col's title.
        Try
            If txtNgayThang.Text.Trim <> "" Then
                Dim dTmp As Date = CType(txtNgayThang.Text.Trim, Date)
            End If
        Catch ex As Exception
            sError = "NgayThang sai"
            GoTo ErrHandler
        End Try

        Return True
ErrHandler:
        MessageBox.Show(sError, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
    '-------------------------------------------------------------------------------------------------
    Dim mvarCol As BFOColGiaoDichQAGL

    ''' <summary>
    ''' Collection the form feeds in batch mode. It supplies DBWork, table names, title, report
    ''' file, user and the IsCreateFolio switch to each voucher before the voucher is saved and
    ''' added.
    ''' </summary>
    Public Property Col() As BFOColGiaoDichQAGL
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BFOColGiaoDichQAGL)
            mvarCol = Value
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------
    Dim mvarInputData As Boolean
    ''' <summary>
    ''' Chooses the mode. True means batch entry through Col, where Col's connection settings are
    ''' copied to each object. False means editing mvarObjCurrent alone, using its own connection
    ''' settings.
    ''' </summary>
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    '-------------------------------------------------------------------------------------------------
    Private Function GetDataOnGrid() As Boolean
        Try
            ' Each row's Tag holds the item PrepareControls placed there. The price fields and
            ' HangHoa come from that item and not from the grid's price cells.
            For Each objRow As Xceed.Grid.DataRow In Grid.DataRows
                Dim LaDy As BHSKPQuanAoGiatLa = CType(objRow.Tag, BHSKPQuanAoGiatLa)
                If CType(objRow, Xceed.Grid.CellRow).Cells("Laundry").Value <> Nothing Then
                    Dim ctgt As New BFOChiTietGiaoDichQAGL
                    ' Each detail takes its connection from Col in batch mode and from the voucher
                    ' in edit mode, matching where the voucher itself will be saved.
                    If mvarInputData Then
                        ctgt.DBWork = mvarCol.DBWork
                        ctgt.DataIOMethod = mvarCol.DataIOMethod
                    Else
                        ctgt.DBWork = mvarObjCurrent.DBWork
                        ctgt.DataIOMethod = mvarObjCurrent.DataIOMethod
                    End If
                    ctgt.SoLuong = System.Math.Round(CType(CType(objRow, Xceed.Grid.CellRow).Cells("Laundry").Value, Double), 2)
                    ctgt.DonGia = System.Math.Round(LaDy.LaundryUSD, 2)
                    ctgt.ThanhTien = System.Math.Round(ctgt.SoLuong * ctgt.DonGia, 2)
                    ctgt.HangHoa = LaDy
                    ctgt.FlagType = BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                    mvarObjCurrent.ColChiTiet.Add(ctgt)
                End If

                ' The Dry and Pressing blocks repeat the Laundry steps with DryCleaningUSD and
                ' PressingOnlyUSD. Each sets its own FlagType, which ShowColChiTiet later uses to
                ' put the line back in the right column.
                If CType(objRow, Xceed.Grid.CellRow).Cells("Dry").Value <> Nothing Then
                    Dim ctgt As New BFOChiTietGiaoDichQAGL
                    If mvarInputData Then
                        ctgt.DBWork = mvarCol.DBWork
                        ctgt.DataIOMethod = mvarCol.DataIOMethod
                    Else
                        ctgt.DBWork = mvarObjCurrent.DBWork
                        ctgt.DataIOMethod = mvarObjCurrent.DataIOMethod
                    End If
                    ctgt.SoLuong = System.Math.Round(CType(CType(objRow, Xceed.Grid.CellRow).Cells("Dry").Value, Double), 2)
                    ctgt.DonGia = System.Math.Round(LaDy.DryCleaningUSD, 2)
                    ctgt.ThanhTien = System.Math.Round(ctgt.SoLuong * ctgt.DonGia, 2)
                    ctgt.HangHoa = LaDy
                    ctgt.FlagType = BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                    mvarObjCurrent.ColChiTiet.Add(ctgt)
                End If

                If CType(objRow, Xceed.Grid.CellRow).Cells("Pressing").Value <> Nothing Then
                    Dim ctgt As New BFOChiTietGiaoDichQAGL
                    If mvarInputData Then
                        ctgt.DBWork = mvarCol.DBWork
                        ctgt.DataIOMethod = mvarCol.DataIOMethod
                    Else
                        ctgt.DBWork = mvarObjCurrent.DBWork
                        ctgt.DataIOMethod = mvarObjCurrent.DataIOMethod
                    End If
                    ctgt.SoLuong = System.Math.Round(CType(CType(objRow, Xceed.Grid.CellRow).Cells("Pressing").Value, Double), 2)
                    ctgt.DonGia = System.Math.Round(LaDy.PressingOnlyUSD, 2)
                    ctgt.ThanhTien = System.Math.Round(ctgt.SoLuong * ctgt.DonGia, 2)
                    ctgt.HangHoa = LaDy
                    ctgt.FlagType = BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                    mvarObjCurrent.ColChiTiet.Add(ctgt)
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Empties the three quantity cells and the three total cells of every row. The item
    ''' description and price cells stay, so the same rows are reused for the next batch voucher.
    ''' </summary>
    Private Function ClearDataOnGrid() As Boolean
        Try
            For Each objRow As Xceed.Grid.DataRow In Grid.DataRows
                CType(objRow, Xceed.Grid.CellRow).Cells("Laundry").Value = Nothing
                CType(objRow, Xceed.Grid.CellRow).Cells("Dry").Value = Nothing
                CType(objRow, Xceed.Grid.CellRow).Cells("Pressing").Value = Nothing
                CType(objRow, Xceed.Grid.CellRow).Cells("Total L").Value = Nothing
                CType(objRow, Xceed.Grid.CellRow).Cells("Total D").Value = Nothing
                CType(objRow, Xceed.Grid.CellRow).Cells("Total P").Value = Nothing
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the USD total, which is the sum of every row's three total cells, each rounded to 2
    ''' places. It also returns a VND total through TotalVND, which is computed from quantity times
    ''' each item's VND prices. For example, Laundry 2 at LaundryVND 15000 adds 30000. TotalVND is
    ''' assigned only after the loop completes, so if an error is thrown the caller's value stays
    ''' and the USD sum reached so far is returned.
    ''' </summary>
    Private Function GetTotalOnGrid(ByRef TotalVND As Double) As Double
        Dim Total As Double
        Try
            Dim objHangHoa As BHSKPQuanAoGiatLa
            Dim dLaundryVND, dDryVND, dPressingVND As Double
            For Each objRow As Xceed.Grid.DataRow In Grid.DataRows
                objHangHoa = CType(objRow.Tag, BHSKPQuanAoGiatLa)
                Total += Math.Round(CType(objRow, Xceed.Grid.CellRow).Cells("Total D").Value, 2)
                Total += Math.Round(CType(objRow, Xceed.Grid.CellRow).Cells("Total L").Value, 2)
                Total += Math.Round(CType(objRow, Xceed.Grid.CellRow).Cells("Total P").Value, 2)
                dLaundryVND += Math.Round((CType(objRow, Xceed.Grid.CellRow).Cells("Laundry").Value * objHangHoa.LaundryVND), 2)
                dDryVND += Math.Round((CType(objRow, Xceed.Grid.CellRow).Cells("Dry").Value * objHangHoa.DryCleaningVND), 2)
                dPressingVND += Math.Round((CType(objRow, Xceed.Grid.CellRow).Cells("Pressing").Value * objHangHoa.PressingOnlyVND), 2)
            Next
            TotalVND = dLaundryVND + dDryVND + dPressingVND
        Catch ex As Exception
        End Try
        Return Total
    End Function
    '-------------------------------------------------------------------------------------------------
    Public Shared Function GetMaxID(ByVal sTable As String, ByRef SQLOpen As SqlConnection) As Integer
        Try
            Dim cmd As New SqlCommand
            ' The table name is joined into the SQL text directly, so callers pass only a table
            ' constant.
            Dim sSQL As String = "SELECT Max(ID) FROM " & sTable
            With cmd
                .CommandText = sSQL
                .Connection = SQLOpen
                .CommandType = CommandType.Text
            End With
            Dim iResult As Object = cmd.ExecuteScalar()
            If Not IsDBNull(iResult) Then
                GetMaxID = CType(iResult, Integer)
            End If
            Return GetMaxID
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Max ID", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
    '-------------------------------------------------------------------------------------------------
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Both guards run before any detail is touched. A failed check leaves the grid and the
        ' voucher unchanged.
        If CheckValid() = False Then
            Exit Sub
        End If
        If mvarObjCurrent Is Nothing Then
            Exit Sub
        End If

        ' Clears the details before reading the grid so that a second OK does not stack duplicate
        ' lines from the same grid.
        mvarObjCurrent.ColChiTiet.RemoveAll()

        'Biến đổi dữ liệu từ Grid sang Collection chi tiết
        GetDataOnGrid()

        'Nếu không phải là miễn phí thì bắt phải nhập chi tiết
        If chkFreeCharge.Checked = False AndAlso mvarIsMustInputDetails Then
            If (mvarObjCurrent.ColChiTiet.Count > 0) = False Then
                MessageBox.Show("Sorry! You must input details of voucher!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            'Co the ko can nhap
        End If

        ' TakeObject copies the form's fields into the voucher. If it returns False, nothing is
        ' deleted or saved.
        If mvarObjCurrent.TakeObject() = False Then Exit Sub

        'Xoá chi tiết của voucher cũ
        ' Only once the new details and the voucher are taken are its stored details deleted, all
        ' of them by the voucher's ID. A voucher not yet saved (ID 0) has none.
        Dim objChitiet As New BFOChiTietGiaoDichQAGL
        ' The deleting object uses the same connection the voucher will be saved through.
        If mvarInputData Then
            objChitiet.DBWork = mvarCol.DBWork
        Else
            objChitiet.DBWork = mvarObjCurrent.DBWork
        End If
        objChitiet.Parent = mvarObjCurrent.ID
        If objChitiet.Parent <> 0 Then objChitiet.DeleteByParent()

        ' Batch mode: the voucher takes all of its storage settings and its user from Col, and
        ' takes its guest and in-house parent from the guest chosen on the form. This is why a
        ' room or guest must be picked before OK.
        If mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.TableNameColChiTiet = mvarCol.TableNameColChiTiet
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            mvarObjCurrent.NguoiDung = mvarCol.NguoiDung
            mvarObjCurrent.Guest.ID = mvarObjectParent.GuestID
            mvarObjCurrent.Parent = mvarObjectParent.ID


            If mvarIsSaveInput Then
                'Nếu có tạo số phiếu tự động thì
                If IsRequireVoucherNo = False And mvarObjCurrent.So.Trim = "" Then
                    Dim idLast As Integer = 0
                    idLast = GetMaxID(TABLE_GiaoDichGiatLa, mvarObjCurrent.DBWork)
                    mvarObjCurrent.So = (idLast + 1)
                End If

                If mvarObjCurrent.Save Then
                    ' 1: Kiem tra xem da ton tai nhom ho so
                    ' 2: Neu chua ton tai nhom HS thi tao moi
                    ' 3: Neu da ton tai thi Update lai So
                    If (mvarObjCurrent.FreeCharge = False And mvarCol.IsCreateFolio = True) Then
                        Dim objFolio As New QuaveTec.BFOFolio
                        objFolio.ParentRoot = mvarObjCurrent.ID
                        objFolio.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.DatabaseTable
                        objFolio.DBWork = mvarObjCurrent.DBWork
                        objFolio.LoadByParentRootAndFlagParent()
                        If objFolio.ID = 0 Then
                            Dim objF As New QuaveTec.BFOFolio
                            objF.DBWork = mvarObjCurrent.DBWork
                            objF.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.DataBase
                            objF.InHouse = mvarObjectParent.ID
                            ' The new line is filed under the guest's first folio group, found
                            ' from the in-house ID.
                            objF.Parent = QuaveTec.BFOGroupFolio.GetFirstGroupFolio(mvarObjCurrent.DBWork, mvarObjectParent.ID)
                            objF.ParentRoot = mvarObjCurrent.ID
                            objF.NguoiDung = mvarCol.NguoiDung
                            objF.Guest = mvarObjCurrent.Guest.ID
                            objF.FlagType = IxdaLio.BHMDefineTypeObject.TypeFlagTypePost.ChargeAndPost
                            objF.NgayThang = mvarObjCurrent.NgayThang
                            objF.Ma = mvarObjCurrent.So
                            objF.SoPhong = txtRoomNo.Text.Trim
                            objF.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.DatabaseTable
                            ' The description joins a fixed label with the voucher number, so
                            ' number 58 gives "Laundry - #58". ThanhTien takes the voucher's
                            ' TongSoTien.
                            objF.DienGiai = "Laundry - #" & mvarObjCurrent.So
                            objF.SoLuong = 1
                            objF.ThanhTien = mvarObjCurrent.TongSoTien
                            objF.Status = IxdaLio.BHMDefineTypeObject.TypeStatus.Normal
                            objF.Tag = IxdaLio.BHMDefineTypeObject.TypeTagDetailsObject.LaundryCharge
                            ' DateCreate is filled by reference from the server's date through the
                            ' voucher's connection.
                            BSHotelSercurity.BSHSubFunctions.GetServeDate(objF.DateCreate, mvarObjCurrent.DBWork)
                            objF.MaTK = "203"
                            objF.Save()
                        Else
                            QuaveTec.BFOFolio.UpdateMaThanhTienByParentRootAndFlagParent(mvarObjCurrent.DBWork, mvarObjCurrent.So, mvarObjCurrent.TongSoTien, mvarObjCurrent.ID, IxdaLio.BHMDefineTypeObject.TypeFlagParent.DatabaseTable, mvarObjCurrent.NguoiDung.ID)
                        End If
                    End If
                Else
                    ' Save has shown its error: the voucher stays on the form, not added, for another OK.
                    Exit Sub
                End If
            End If

            ' The parent ID is read before the voucher is handed to Col and replaced, so the next
            ' voucher can keep the same in-house parent when bFromHSKP is False.
            Dim idParent As Integer = mvarObjCurrent.Parent
            mvarCol.Add(mvarObjCurrent)
            ' A new voucher for the same table replaces the one just added. Col now owns the saved
            ' instance, and the form edits only the new one.
            mvarObjCurrent = New BFOGiaoDichQAGL(mvarCol.TableName)
            If bFromHSKP Then
                mvarObjCurrent.Parent = 0
                txtRoomNo.Text = ""
            Else
                mvarObjCurrent.Parent = idParent
            End If


            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.TableNameColChiTiet = mvarCol.TableNameColChiTiet
            ' The new voucher is given the form's controls and shown. The guest data, detail list
            ' and grid quantities are then cleared, and OK, Print and Cancel are disabled until a
            ' room is typed or a quantity is edited.
            mvarObjCurrent.SetControlToObject(Me)

            cboGuets.Items.Clear()
            Me.Text = "Input Laundry for guest: "
            txtGuestNote.Text = ""
            lvColChiTiet.Items.Clear()


            mvarObjCurrent.ShowObject()
            cmdOk.Enabled = False
            cmdPrint.Enabled = cmdOk.Enabled
            cmdCancel.Enabled = False
            ClearDataOnGrid()
            ' Clearing the combo selection raises its SelectedIndexChanged handler again.
            cboGuets.SelectedIndex = -1
            txtSo.Select()
        Else
            ' Edit mode saves the voucher in place, filling an empty number the same way as batch
            ' entry, but here without checking IsRequireVoucherNo.
            If mvarIsSaveInput Then
                If mvarObjCurrent.So.Trim = "" Then
                    Dim idLast As Integer = 0
                    idLast = GetMaxID(TABLE_GiaoDichGiatLa, mvarObjCurrent.DBWork)
                    mvarObjCurrent.So = (idLast + 1)
                End If
                ' Save has shown its error: the voucher stays on the form, its folio untouched, for another OK.
                If mvarObjCurrent.Save() = False Then Exit Sub
            End If
            ' In edit mode no folio line is created. If the voucher already has one, its code and
            ' amount follow the saved voucher so the guest's folio shows the edited total.
            Dim objFolio As New QuaveTec.BFOFolio
            objFolio.ParentRoot = mvarObjCurrent.ID
            objFolio.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.DatabaseTable
            objFolio.DBWork = mvarObjCurrent.DBWork
            objFolio.LoadByParentRootAndFlagParent()
            If objFolio.ID = 0 Then
            Else
                QuaveTec.BFOFolio.UpdateMaThanhTienByParentRootAndFlagParent(mvarObjCurrent.DBWork, mvarObjCurrent.So, mvarObjCurrent.TongSoTien, mvarObjCurrent.ID, IxdaLio.BHMDefineTypeObject.TypeFlagParent.DatabaseTable, mvarObjCurrent.NguoiDung.ID)
            End If
            ' Setting DialogResult closes the modal dialog with OK only on this path. Batch mode
            ' keeps the dialog open for the next voucher.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Closes with OK without saving the voucher currently on the form. This button is shown
        ' only in batch mode, where earlier vouchers were already added to Col.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    '-------------------------------------------------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    '-------------------------------------------------------------------------------------------------
    Private Sub frmGiaoDichVatTu1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly = True Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
                cmdPrint.Enabled = cmdOk.Enabled
            Else
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '-------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------
    Public Function ShowDiscountDefault() As Boolean
        If mvarObjCurrent.ID = 0 Then
            If txtTyLeGiamTru.Text.Trim = "0" Or txtTyLeGiamTru.Text.Trim = "" Then
                Is_PrepareData = True
                txtTyLeGiamTru.Text = mvarDiscountDefault
                Is_PrepareData = False
            End If
        End If
    End Function
    ''' <summary>
    ''' When the voucher already has an in-house parent, the room number, guest record, note, title
    ''' and guest combo are filled from it. After that, one grid row is added per item in
    ''' ColHangHoa, with the item stored in the row's Tag. The named cells come from the columns
    ''' PrepareGrid adds, so PrepareGrid must run first.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            If mvarObjCurrent.Parent <> 0 Then
                txtRoomNo.Text = BFOInHouseRoom05.BFOInHouseRoom.GetRoomNumber(mvarObjCurrent.DBWork, mvarObjCurrent.Parent)
                mvarObjectParent = New BFOInHouseRoom05.BFOInHouseMini
                mvarObjectParent.DBWork = mvarObjCurrent.DBWork
                mvarObjectParent.ID = mvarObjCurrent.Parent
                mvarObjectParent.Load()
                txtGuestNote.Text = mvarObjectParent.Comments
                Me.Text = "Other Laundry for guest :" & mvarObjectParent.FullName

                mvarColParent = New BFOInHouseRoom05.BFOColInHouseMini
                mvarColParent.DBWork = mvarObjCurrent.DBWork

                ' Every checked-in guest of the room goes into the combo, so a charge can be moved
                ' to another occupant of the same room.
                mvarColParent.LoadByRoom(txtRoomNo.Text.Trim, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
                mvarColParent.ShowToComboBox(cboGuets)
            Else
                txtRoomNo.Text = ""
            End If

            Dim dr As Xceed.Grid.DataRow
            For Each objLaDy As BHSKPQuanAoGiatLa In mvarColHangHoa
                ' Calling PrepareControls twice adds a second full set of rows, because rows are
                ' only ever added here.
                dr = Grid.DataRows.AddNew
                dr.Tag = objLaDy
                CType(dr, Xceed.Grid.CellRow).BeginEdit()
                CType(dr, Xceed.Grid.CellRow).Cells("DESCRIPTION").Value = objLaDy.Ten
                CType(dr, Xceed.Grid.CellRow).Cells("Price L").Value = objLaDy.LaundryUSD
                CType(dr, Xceed.Grid.CellRow).Cells("Price D").Value = objLaDy.DryCleaningUSD
                CType(dr, Xceed.Grid.CellRow).Cells("Price P").Value = objLaDy.PressingOnlyUSD
                CType(dr, Xceed.Grid.CellRow).EndEdit()
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '-------------------------------------------------------------------------------------------------
    Friend Function ShowColChiTiet() As Boolean
        Try
            For Each objCTGT As BFOChiTietGiaoDichQAGL In mvarObjCurrent.ColChiTiet
                For Each objRow As Xceed.Grid.DataRow In Grid.DataRows
                    Dim objLaDy As BHSKPQuanAoGiatLa = CType(objRow.Tag, BHSKPQuanAoGiatLa)
                    If objLaDy.ID = objCTGT.HangHoa.ID Then
                        CType(objRow, Xceed.Grid.CellRow).BeginEdit()
                        Select Case objCTGT.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                CType(objRow, Xceed.Grid.CellRow).Cells("Dry").Value = objCTGT.SoLuong
                                CType(objRow, Xceed.Grid.CellRow).Cells("Total D").Value = Math.Round(objCTGT.SoLuong * objLaDy.DryCleaningUSD, 2)
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                CType(objRow, Xceed.Grid.CellRow).Cells("Laundry").Value = objCTGT.SoLuong
                                CType(objRow, Xceed.Grid.CellRow).Cells("Total L").Value = Math.Round(objCTGT.SoLuong * objLaDy.LaundryUSD, 2)
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                CType(objRow, Xceed.Grid.CellRow).Cells("Pressing").Value = objCTGT.SoLuong
                                CType(objRow, Xceed.Grid.CellRow).Cells("Total P").Value = Math.Round(objCTGT.SoLuong * objLaDy.PressingOnlyUSD, 2)
                        End Select

                        CType(objRow, Xceed.Grid.CellRow).EndEdit()
                    End If
                Next
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '-------------------------------------------------------------------------------------------------
    Friend Function CreateHeaderListview() As Boolean
        Try
            Dim wView As Single = lvColChiTiet.Width
            lvColChiTiet.Columns.Add("Mã", CType(wView / 8, Integer), HorizontalAlignment.Left)
            lvColChiTiet.Columns.Add("Tên", CType(wView * 4 / 8, Integer), HorizontalAlignment.Left)
            lvColChiTiet.Columns.Add("Đơn giá", CType(wView / 10, Integer), HorizontalAlignment.Left)
            lvColChiTiet.Columns.Add("Số lượng", CType(wView / 10 - 5, Integer), HorizontalAlignment.Right)
            lvColChiTiet.Columns.Add("Thành tiền", CType((wView / 10) * 1.5, Integer), HorizontalAlignment.Right)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '-------------------------------------------------------------------------------------------------
    Dim Is_PrepareData As Boolean = False

    ''' <summary>
    ''' Recomputes the discount, service charge, VAT and grand total whenever the subtotal, the
    ''' discount rate or the discount amount changes. For example, subtotal 200 at 10% gives a
    ''' discount of 20 and a base of 180. With a service charge of 5% and VAT of 10%, the service
    ''' charge is 9. VAT is 18.9 when mLib.mChongLenThue applies VAT to base plus service charge, or
    ''' 18 on the base alone, so the total is 207.9 or 207.
    ''' </summary>
    Private Sub txtDonGia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThanhTien.TextChanged, txtTyLeGiamTru.TextChanged, txtSoTienGiamTru.TextChanged
        '------------------------------------------------------------------------
        On Error Resume Next
        If Is_PrepareData Then
            Return
        End If

        Dim dTT As Double = CType(txtThanhTien.Text.Trim, Double)
        Dim dGT As Double = CType(txtTyLeGiamTru.Text.Trim, Double)
        Dim dTGT As Double = (dTT * dGT) / 100
        ' Writing the discount amount raises this handler again, but the second run computes the
        ' same text, and setting a TextBox to its current text raises no further event.
        txtSoTienGiamTru.Text = dTGT
        Dim tempDecrease As Double = dTT - dTGT

        If mvarIsSC Then
            txtServicesCharge.Text = Math.Round(tempDecrease * mLib.mOptServicesCharge / 100, 2)
        Else
            txtServicesCharge.Text = "0"
        End If
        If mLib.mChongLenThue Then
            If mvarIsVAT Then
                txtVATCharge.Text = Math.Round((CType(txtServicesCharge.Text, Double) + tempDecrease) * mLib.mOptVATCharge / 100, 2)
            Else
                txtVATCharge.Text = "0"
            End If
        Else
            If mvarIsVAT Then
                txtVATCharge.Text = Math.Round((tempDecrease) * mLib.mOptVATCharge / 100, 2)

            Else
                txtVATCharge.Text = "0"
            End If
        End If
        txtTongSoTien.Text = Math.Round(tempDecrease + CType(txtServicesCharge.Text, Double) + CType(txtVATCharge.Text, Double), 2)
    End Sub
    '-------------------------------------------------------------------------------------------------
    Private Sub lvColChiTiet_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvColChiTiet.DoubleClick
        Try
            ' Each guard returns quietly when there is no selection, so a double-click on empty
            ' space does nothing.
            If lvColChiTiet.SelectedItems Is Nothing Then Exit Sub
            If lvColChiTiet.SelectedItems.Count = 0 Then Exit Sub
            If lvColChiTiet.SelectedItems(0) Is Nothing Then Exit Sub

            If TypeOf lvColChiTiet.SelectedItems(0).Tag Is String Then
                'Cho phep nhap tiep
                mvarObjCurrent.ColChiTiet.DBWork = mvarObjCurrent.DBWork
                mvarObjCurrent.ColChiTiet.DataIOMethod = mvarObjCurrent.DataIOMethod
                mvarObjCurrent.ColChiTiet.TableName = mvarObjCurrent.TableNameColChiTiet
                If mvarObjCurrent.ColChiTiet.InputData(mvarColHangHoa, "Input Data", False, False) Then
                    lvColChiTiet.Items.Clear()
                    mvarObjCurrent.ColChiTiet.ShowToListView(lvColChiTiet, True)
                End If
            Else
                Dim objCTGT As BFOChiTietGiaoDichQAGL = CType(lvColChiTiet.SelectedItems(0).Tag, BFOChiTietGiaoDichQAGL)
                If objCTGT.Show(mvarColHangHoa, "Update Data") Then
                    objCTGT.ShowToListView(lvColChiTiet, lvColChiTiet.SelectedItems(0).Index)
                End If
            End If
            txtThanhTien.Text = mvarObjCurrent.ColChiTiet.TongSoTien
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Selecting a guest makes that guest the parent object whose ID and GuestID the batch save
    ''' uses, and updates the title and note. With no selection, the property read throws and the
    ''' catch reports it.
    ''' </summary>
    Private Sub cboGuets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGuets.SelectedIndexChanged
        Try
            mvarObjectParent = CType(Me.cboGuets.SelectedItem, BFOInHouseRoom05.BFOInHouseMini)

            Me.Text = "Input Laundry for Guest :" & mvarObjectParent.FullName
            txtGuestNote.Text = mvarObjectParent.Comments
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Enter reuses the double-click handler. Delete confirms first (Cancel is the default button),
    ''' then deletes the detail from storage, from the collection and from the list, and refreshes
    ''' the subtotal. The collection removal uses the selected item's index, so it must come before
    ''' the list item is removed.
    ''' </summary>
    Private Sub lvColChiTiet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvColChiTiet.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    If lvColChiTiet.SelectedItems Is Nothing Then Exit Sub
                    lvColChiTiet_DoubleClick(lvColChiTiet.SelectedItems, Nothing)
                Case Keys.Delete
                    If lvColChiTiet.SelectedItems Is Nothing Then Exit Sub
                    If lvColChiTiet.SelectedItems.Count = 0 Then Exit Sub
                    ' The String-tagged entry row cannot be deleted.
                    If TypeOf lvColChiTiet.SelectedItems(0).Tag Is String Then Exit Sub
                    If MessageBox.Show("Are you sure delete this item?", "Comfirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Exit Sub

                    Dim objCTGT As BFOChiTietGiaoDichQAGL = CType(lvColChiTiet.SelectedItems(0).Tag, BFOChiTietGiaoDichQAGL)
                    objCTGT.Delete()
                    mvarObjCurrent.ColChiTiet.Remove(lvColChiTiet.SelectedItems(0).Index)
                    lvColChiTiet.Items.Remove(lvColChiTiet.SelectedItems(0))
                    txtThanhTien.Text = mvarObjCurrent.ColChiTiet.TongSoTien

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Selecting the first item when the list gets focus gives Enter and Delete a target without a
    ''' click.
    ''' </summary>
    Private Sub lvColChiTiet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvColChiTiet.GotFocus

        Try
            If lvColChiTiet.Items.Count = 0 Then Exit Sub
            If lvColChiTiet.SelectedItems.Count = 0 Then
                lvColChiTiet.Items(0).Selected = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Defines the fixed header row and the ten columns. Only the three quantity columns (Laundry,
    ''' Dry, Pressing) can be edited. Widths are parts of 26: description 7, each quantity 1.2, each
    ''' price 2.5, each total 2, which uses 24.1 of 26. For a grid width of 520 this gives 140, 24,
    ''' 50 and 40 pixels.
    ''' </summary>
    Public Function PrepareGrid() As Boolean
        Dim cRow As New Xceed.Grid.ColumnManagerRow
        Try
            Grid.ReadOnly = False
            Dim TotalWidth As Integer = Grid.Width
            ' The header row is made 2.7 times its normal height and wraps its text, so long
            ' titles fit in the narrow quantity columns.
            cRow.Height = CType(cRow.Height * 2.7, Integer)
            cRow.WordWrap = True
            cRow.VerticalAlignment = Xceed.Grid.VerticalAlignment.Center
            cRow.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Center
            cRow.AutoHeightMode = Xceed.Grid.AutoHeightMode.WordWrap
            cRow.CanBeCurrent = False
            Grid.FixedHeaderRows.Add(cRow)
            Dim iDv As Byte = 26
            With Grid.Columns
                .Add(New Xceed.Grid.Column("DESCRIPTION", GetType(String)))
                .Item("DESCRIPTION").Width = CType((7 * TotalWidth) / iDv, Integer)
                .Item("DESCRIPTION").Title = "DESCRIPTION"
                .Item("DESCRIPTION").ReadOnly = True
                .Add(New Xceed.Grid.Column("Laundry", GetType(Double)))
                .Item("Laundry").Width = CType(((1.2 * TotalWidth) / iDv), Integer)
                .Item("Laundry").Title = "Laundry"
                .Add(New Xceed.Grid.Column("Price L", GetType(Double)))
                .Item("Price L").Width = CType(((2.5 * TotalWidth) / iDv), Integer)
                .Item("Price L").Title = "Price L"
                .Item("Price L").ReadOnly = True
                .Add(New Xceed.Grid.Column("Total L", GetType(Double)))
                .Item("Total L").Width = CType(((2 * TotalWidth) / iDv), Integer)
                .Item("Total L").Title = "Total L"
                .Item("Total L").ReadOnly = True
                .Add(New Xceed.Grid.Column("Dry", GetType(Double)))
                .Item("Dry").Width = CType(((1.2 * TotalWidth) / iDv), Integer)
                .Item("Dry").Title = "Dry"
                .Add(New Xceed.Grid.Column("Price D", GetType(Double)))
                .Item("Price D").Width = CType(((2.5 * TotalWidth) / iDv), Integer)
                .Item("Price D").Title = "Price D"
                .Item("Price D").ReadOnly = True
                .Add(New Xceed.Grid.Column("Total D", GetType(Double)))
                .Item("Total D").Width = CType(((2 * TotalWidth) / iDv), Integer)
                .Item("Total D").Title = "Total D"
                .Item("Total D").ReadOnly = True
                .Add(New Xceed.Grid.Column("Pressing", GetType(Double)))
                .Item("Pressing").Width = CType(((1.2 * TotalWidth) / iDv), Integer)
                .Item("Pressing").Title = "Pressing"
                .Add(New Xceed.Grid.Column("Price P", GetType(Double)))
                .Item("Price P").Width = CType(((2.5 * TotalWidth) / iDv), Integer)
                .Item("Price P").Title = "Price P"
                .Item("Price P").ReadOnly = True
                .Add(New Xceed.Grid.Column("Total P", GetType(Double)))
                .Item("Total P").Width = CType(((2 * TotalWidth) / iDv), Integer)
                .Item("Total P").Title = "Total P"
                .Item("Total P").ReadOnly = True

            End With
            Grid.SelectionMode = SelectionMode.One
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '-------------------------------------------------------------------------------------------------
    Private WithEvents CurrCell As Xceed.Grid.Cell
    Private WithEvents CurrRow As Xceed.Grid.DataRow
    Private WithEvents CurrCol As Xceed.Grid.Column
    ''' <summary>
    ''' Item of the current row, taken from the row's Tag. UpdateDataOnGrid prices the edited
    ''' quantity with it.
    ''' </summary>
    Dim mObjCurrentOnGrid As BHSKPQuanAoGiatLa
    Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentCellChanged
        CurrCell = Grid.CurrentCell
    End Sub
    Private Sub Grid_CurrentColumnChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentColumnChanged
        CurrCol = Grid.CurrentColumn
    End Sub
    ''' <summary>
    ''' Keeps CurrRow and its item in step with the grid. A current row that is not a data row fails
    ''' the cast, and the error is shown.
    ''' </summary>
    Private Sub Grid_CurrentRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentRowChanged
        Try
            CurrRow = CType(Grid.CurrentRow, Xceed.Grid.DataRow)
            mObjCurrentOnGrid = CType(CurrRow.Tag, BHSKPQuanAoGiatLa)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------
    Private Sub CurrCell_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrCell.ValueChanged
        Try
            UpdateDataOnGrid()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Function UpdateColChiTiet() As Boolean
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '-------------------------------------------------------------------------------------------------
    Private Function UpdateDataOnGrid() As Boolean
        Try
            If CurrRow Is Nothing Then Exit Function
            Select Case True
                Case CurrCol.FieldName = "Laundry"
                    CType(CurrRow, Xceed.Grid.CellRow).Cells("Total L").Value = Math.Round(CurrCell.Value * mObjCurrentOnGrid.LaundryUSD, 2)
                Case CurrCol.FieldName = "Dry"
                    CType(CurrRow, Xceed.Grid.CellRow).Cells("Total D").Value = Math.Round(CurrCell.Value * mObjCurrentOnGrid.DryCleaningUSD, 2)
                Case CurrCol.FieldName = "Pressing"
                    CType(CurrRow, Xceed.Grid.CellRow).Cells("Total P").Value = Math.Round(CurrCell.Value * mObjCurrentOnGrid.PressingOnlyUSD, 2)
            End Select

            Dim TotalVND As Double = 0
            ' Writing the subtotal raises txtDonGia_TextChanged, which recomputes the discount,
            ' charges and grand total from it.
            txtThanhTien.Text = Math.Round(GetTotalOnGrid(TotalVND), 2)
            txtTongVND.Text = Math.Round(TotalVND, 0)
            cmdOk.Enabled = True
            cmdPrint.Enabled = True

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the checked-in guest of the typed room through the mode's connection. The voucher's
    ''' Parent takes the found ID, or 0 when no guest is found, in which case an error is shown and
    ''' the cursor returns to the room box. The combo is then refilled with the room's guests.
    ''' </summary>
    Private Sub txtRoomNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoomNo.LostFocus
        Try
            If txtRoomNo.Text.Trim = "" Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            mvarObjectParent = New BFOInHouseRoom05.BFOInHouseMini
            If mvarInputData Then
                mvarObjectParent.DBWork = mvarCol.DBWork
                mvarObjectParent.DataIOMethod = mvarCol.DataIOMethod
            Else
                mvarObjectParent.DBWork = mvarObjCurrent.DBWork
                mvarObjectParent.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If

            mvarObjectParent.LoadByRoom(txtRoomNo.Text.Trim, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
            If mvarObjectParent.ID = 0 Then
                MessageBox.Show("Guest In House of Room " & txtRoomNo.Text.Trim & " not found!" & vbCr & "Please choise other room!", "Choise Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRoomNo.Select()
            Else
                Me.Text = "Input Laundry for the guest: " & mvarObjectParent.FullName
            End If
            mvarObjCurrent.Parent = mvarObjectParent.ID
            txtGuestNote.Text = mvarObjectParent.Comments


            mvarColParent = New BFOInHouseRoom05.BFOColInHouseMini
            mvarColParent.DBWork = mvarObjectParent.DBWork

            mvarColParent.LoadByRoom(txtRoomNo.Text.Trim, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
            mvarColParent.ShowToComboBox(cboGuets)
            ' A guest with a company gets that company's last laundry discount for the length of
            ' stay in whole days. For example, arrival on the 3rd and departure on the 7th gives
            ' 4. Writing the rate raises the recalculation handler.
            If mvarObjectParent.CompanyID <> 0 Then
                Dim dDis As Double = SyviVex.BLHDiscountComAgent.LoadLastDiscountLaundrySoNgayO(mvarObjectParent.DBWork, mvarObjectParent.CompanyID, (mvarObjectParent.DepartureDate.Subtract(mvarObjectParent.ArrivalDate)).Days)
                txtTyLeGiamTru.Text = Math.Round(dDis, 2)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' The wait cursor is reset on both paths, because an exception skips the reset at the
            ' end of the Try block.
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking the form shows the voucher's ID and its user together with TGTN, but only
    ''' when a user is set.
    ''' </summary>
    Private Sub frmGiaoDichQAGL_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        If (mvarObjCurrent.NguoiDung Is Nothing) = False Then
            MessageBox.Show("Object ID: " & mvarObjCurrent.ID & vbCr & "Cập nhật bởi người dùng: " & mvarObjCurrent.NguoiDung.UserName & " tại thời điểm " & mvarObjCurrent.TGTN, "Setcurity", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' OK and Print are enabled whenever the room box has text. Editing the voucher number re-runs
    ''' the same test.
    ''' </summary>
    Private Sub txtRoomNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoomNo.TextChanged, txtSo.TextChanged
        cmdOk.Enabled = txtRoomNo.Text.Trim <> ""
        cmdPrint.Enabled = cmdOk.Enabled
    End Sub

    ''' <summary>
    ''' Fills an empty voucher number when Free Charge is ticked. The number is built from the
    ''' server date as a two-digit day and a two-digit month, then the year with its first two
    ''' digits removed, then one more than the number of free-charge vouchers counted for that day.
    ''' A day of 5 becomes "05", and a count of 3 ends the number with 4. Any failure leaves the
    ''' number empty.
    ''' </summary>
    Private Sub chkFreeCharge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFreeCharge.CheckedChanged
        Try
            If chkFreeCharge.Checked = True And txtSo.Text.Trim = "" Then
                Dim dDate As Date
                BSHotelSercurity.BSHSubFunctions.GetServeDate(dDate, mvarObjCurrent.DBWork)
                Dim sDay As String = dDate.Day
                If sDay.Length = 1 Then sDay = "0" & sDay
                Dim sMonth As String = dDate.Month
                If sMonth.Length = 1 Then sMonth = "0" & sMonth
                Dim sYear As String = dDate.Year
                txtSo.Text = sDay & sMonth & sYear.Remove(0, 2) & (BFOColGiaoDichQAGL.CountFreeChargeByDate(mvarObjCurrent.DBWork, dDate.Date, dDate.Date.AddDays(1)) + 1)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Prints the voucher as it stands on the form without saving it. It runs the same validation,
    ''' grid conversion and TakeObject as OK, but always requires at least one detail, even for
    ''' free-charge vouchers.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            If CheckValid() = False Then Exit Sub
            mvarObjCurrent.ColChiTiet.RemoveAll()
            GetDataOnGrid()
            If (mvarObjCurrent.ColChiTiet.Count > 0) = False Then
                MessageBox.Show("Sorry! You must input details of voucher!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If mvarObjCurrent.TakeObject() = False Then Exit Sub
            Dim InvLAE As New clsPrintGiaoDichQuanAoGiatLa
            With InvLAE
                .AllowGetPara = True
                .ReportFileName = mvarObjCurrent.ReportFileName
                .SoPhong = txtRoomNo.Text
                .ObjectPrint = mvarObjCurrent
                .AdoOpen = mvarObjCurrent.DBWork
                .PrintReport()
            End With
            InvLAE = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
End Class
