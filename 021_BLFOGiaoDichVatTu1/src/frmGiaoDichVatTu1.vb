''' <summary>
''' Edits one BFOGiaoDichVatTu1 charge record for a checked-in guest, held in mvarObjCurrent, and in
''' input mode adds each confirmed record to mvarCol and then starts a fresh one. Public properties
''' carry the settings: the collection, the record, the mode, FlagType and the item list. Typing a
''' room number loads the checked-in guest into mvarObjectParent and fills the guest combo. Edits to
''' the detail lines in lvColChiTiet update txtThanhTien, and its TextChanged handler recomputes the
''' discount, service charge, VAT and total. On OK, CheckValid and TakeObject copy the controls into
''' the record; when IsSaveInput is set, the record is saved, an action log entry is written, and a
''' folio is created or updated.
''' </summary>
Public Class frmGiaoDichVatTu1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' #1/1/1900# means "not set": cmdOk overwrites NgayThang only when this date is later, and
    ''' ShowObject shows it as the date of a new record.
    ''' </summary>
    Public dBusinessDate As Date = #1/1/1900#

    ''' <summary>
    ''' Target collection in input mode; cmdOk copies its DBWork, DataIOMethod, table names and
    ''' NguoiDung onto each record before saving and onto the fresh record afterwards.
    ''' </summary>
    Private mvarCol As BFOColGiaoDichVatTu1   'local copy
    ''' <summary>
    ''' True selects input mode: cmdOk adds records to mvarCol and clears the form, and cmdNone is
    ''' shown. False makes OK close the dialog. The flag also decides where the room lookup takes
    ''' its connection from.
    ''' </summary>
    Private mvarInputData As Boolean  'local copy
    ''' <summary>
    ''' Item list passed to the detail-line dialogs opened from lvColChiTiet.
    ''' </summary>
    Private mvarColHangHoa As BLKVatTu60.BLColVatTu1    'local copy

    Public Property ColHangHoa() As BLKVatTu60.BLColVatTu1
        Get
            ColHangHoa = mvarColHangHoa
        End Get
        Set(ByVal value As BLKVatTu60.BLColVatTu1)
            mvarColHangHoa = value
        End Set
    End Property

    Private mvarGuest As BFOGuest05.BFOGuest  'local copy
    Public Property Guest() As BFOGuest05.BFOGuest
        Get
            Guest = mvarGuest
        End Get
        Set(ByVal value As BFOGuest05.BFOGuest)
            mvarGuest = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through to ColChiTiet.InputData when new detail lines are added.
    ''' </summary>
    Private mvarIsChangePrice As Boolean
    Public Property IsChangePrice() As Boolean
        Get
            IsChangePrice = mvarIsChangePrice
        End Get
        Set(ByVal value As Boolean)
            mvarIsChangePrice = value
        End Set
    End Property

    ''' <summary>
    ''' When True, the recalculation fills txtServicesCharge from mLib.mOptServicesCharge as a
    ''' percentage; when False, the box is left alone but its value is still added into the total.
    ''' </summary>
    Private mvarIsIncludeServicesCharge As Boolean  'local copy
    Public Property IsIncludeServicesCharge() As Boolean
        Get
            IsIncludeServicesCharge = mvarIsIncludeServicesCharge
        End Get
        Set(ByVal value As Boolean)
            mvarIsIncludeServicesCharge = value
        End Set
    End Property

    ''' <summary>
    ''' When True, the recalculation fills txtVATCharge; the base depends on mLib.mChongLenThue.
    ''' When False, the existing box value still counts in the total.
    ''' </summary>
    Private mvarIsIncludeVAT As Boolean  'local copy
    Public Property IsIncludeVAT() As Boolean
        Get
            IsIncludeVAT = mvarIsIncludeVAT
        End Get
        Set(ByVal value As Boolean)
            mvarIsIncludeVAT = value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the window titles, the log action and table codes, the folio text and MaTK, and
    ''' whether a company discount is looked up. Only MiniBarCharge and OtherCharge have
    ''' case-specific values here.
    ''' </summary>
    Private mvarFlagType As BFOGiaoDichVatTu1.TypeFlagParent
    Public Property FlagType() As BFOGiaoDichVatTu1.TypeFlagParent
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As BFOGiaoDichVatTu1.TypeFlagParent)
            mvarFlagType = Value
        End Set
    End Property

    ''' <summary>
    ''' Guest the record is charged to. It is set by PrepareControls, by the room lookup or by a
    ''' combo selection. cmdOk reads its ID and GuestID in input mode without a check, so it must be
    ''' set before OK is pressed.
    ''' </summary>
    Private mvarObjectParent As BFOInHouseRoom05.BFOInHouseMini
    Public Property ObjectParent() As BFOInHouseRoom05.BFOInHouseMini
        Get
            ObjectParent = mvarObjectParent
        End Get
        Set(ByVal value As BFOInHouseRoom05.BFOInHouseMini)
            mvarObjectParent = value
        End Set
    End Property

    ''' <summary>
    ''' All guests checked in to the current room; used only to fill cboGuets.
    ''' </summary>
    Private mvarColParent As BFOInHouseRoom05.BFOColInHouseMini
    ''' <summary>
    ''' Field initializers run before the constructor body, so this registry value is in place for
    ''' the parameterless constructor and is overwritten by the overload that takes a culture name.
    ''' </summary>
    Dim sPreferredUICulture As String = IxdaLio.BNHDefineApps.ReadRegistryKeyLangauge()

    ''' <summary>
    ''' When True, every detail-line edit replaces txtGhiChu with the text produced by
    ''' ColChiTiet.GenNoiDung.
    ''' </summary>
    Private mvarIsGenNoiDung As Boolean
    Public Property IsGenNoiDung() As Boolean
        Get
            IsGenNoiDung = mvarIsGenNoiDung
        End Get
        Set(ByVal value As Boolean)
            mvarIsGenNoiDung = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the thread's UI culture before InitializeComponent so the designer resources load in
    ''' that culture. A culture name that CultureInfo rejects falls back to the invariant culture.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Same as the parameterless constructor, except that the culture name comes from the caller
    ''' instead of the registry.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        MyBase.New()
        sPreferredUICulture = sUI
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Record being edited; cmdOk replaces it with a new instance after each input-mode entry.
    ''' </summary>
    Private mvarObjCurrent As BFOGiaoDichVatTu1  ' local copy
    ''' <summary>
    ''' When False, input mode only adds the record to mvarCol; nothing is saved, logged or posted
    ''' to a folio.
    ''' </summary>
    Private mvarIsSaveInput As Boolean


    ''' <summary>
    ''' Default quantity handed to ColChiTiet and its input dialog for new detail lines.
    ''' </summary>
    Private mvarSoLuongNgamDinh As Double   'local copy
    Public Property SoLuongNgamDinh() As Double
        Get
            SoLuongNgamDinh = mvarSoLuongNgamDinh
        End Get
        Set(ByVal value As Double)
            mvarSoLuongNgamDinh = value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property


    Public Property mObject() As BFOGiaoDichVatTu1
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal value As BFOGiaoDichVatTu1)
            mvarObjCurrent = value
        End Set
    End Property
    ''' <summary>
    ''' Returns False, after a message, for a read-only record, for any exception while checking
    ''' that flag, or for date text that cannot be converted to Date. The converted date is
    ''' discarded; only whether the conversion succeeds matters.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim s As String
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Try
            ' An empty date box passes; TakeObject then stores #1/1/1900#.
            If txtNgayThang.Text.Trim <> "" Then
                Dim d As Date = CType(txtNgayThang.Text.Trim, Date)
            End If

        Catch ex As Exception
            s = "NgayThang sai"
            GoTo Canh_Bao
        End Try

        Return True
' Reached only from the date conversion failure, with s already set.
Canh_Bao:
        MessageBox.Show(s, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function


    Private mvarDiscountDefault As Double = 0
    Public Property DiscountDefault() As Double
        Get
            DiscountDefault = mvarDiscountDefault
        End Get
        Set(ByVal value As Double)
            mvarDiscountDefault = value
        End Set
    End Property

    Private mvarOutlet As Integer = 0
    Public Property Outlet() As Integer
        Get
            Outlet = mvarOutlet
        End Get
        Set(ByVal value As Integer)
            mvarOutlet = value
        End Set
    End Property

    Public Property Col() As BFOColGiaoDichVatTu1
        Get
            Col = mvarCol
        End Get
        Set(ByVal value As BFOColGiaoDichVatTu1)
            mvarCol = value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal value As Boolean)
            mvarInputData = value
        End Set
    End Property


    ''' <summary>
    ''' Runs the OK path: validate, copy controls into the record, then either commit and reset the
    ''' form (input mode) or refresh the folio and close (edit mode). Any failed step leaves the
    ''' form open.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then
            Exit Sub
        End If

        If Not TakeObject() Then
            Exit Sub
        End If

        If mvarInputData Then
            'Add New Object to collection
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod

            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.TableNameColChiTiet = mvarCol.TableNameColChiTiet

            ' Links the record to the selected in-house guest and that guest's GuestID.
            mvarObjCurrent.Parent = mvarObjectParent.ID
            mvarObjCurrent.Guest.ID = mvarObjectParent.GuestID
            mvarObjCurrent.NguoiDung = mvarCol.NguoiDung

            If mvarIsSaveInput Then
                Dim bLaInsert As Boolean
                ' ID 0 marks a record that has never been saved. It is captured before Save so the
                ' log entry records an insert or an update based on the state before saving.
                If mvarObjCurrent.ID = 0 Then
                    bLaInsert = True
                Else : bLaInsert = False
                End If
                ' A business date set by the caller replaces the date TakeObject assigned.
                If dBusinessDate > #1/1/1900# Then
                    mvarObjCurrent.NgayThang = dBusinessDate
                End If
                ' The log entry and the folio are written only when Save reports success.
                If mvarObjCurrent.Save Then
                    Dim objTheoDoi As New BSHotelSercurity.BSTheoDoiHanhDong
                    objTheoDoi.DBWork = mvarObjCurrent.DBWork
                    objTheoDoi.DataIOMethod = mvarObjCurrent.DataIOMethod
                    objTheoDoi.Parent = mvarObjCurrent.NguoiDung
                    objTheoDoi.ObjectID = mvarObjCurrent.ID

                    ' Each flag has its own action code for insert and for update, and its own
                    ' table code. Other flags leave ActionID and TableID as the new log object has
                    ' them.
                    Select Case mvarFlagType
                        Case BFOGiaoDichVatTu1.TypeFlagParent.MiniBarCharge
                            If bLaInsert Then
                                objTheoDoi.ActionID = 30
                            Else : objTheoDoi.ActionID = 28
                            End If
                            objTheoDoi.TableID = 65
                        Case BFOGiaoDichVatTu1.TypeFlagParent.OtherCharge
                            If bLaInsert Then
                                objTheoDoi.ActionID = 42
                            Else : objTheoDoi.ActionID = 40
                            End If
                            objTheoDoi.TableID = 66
                    End Select
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(objTheoDoi.NgayThang, mvarObjCurrent.DBWork)
                    objTheoDoi.Save()

                    ' Only chargeable records get a folio, and only when the collection asks for
                    ' folios. The VB And evaluates both operands.
                    If Not mvarObjCurrent.FreeCharge And mvarCol.IsCreateFolio Then
                        Dim objFolio As New QuaveTec.BFOFolio
                        objFolio.ParentRoot = mvarObjCurrent.ID
                        objFolio.FlagParent = mvarFlagType
                        objFolio.DBWork = mvarObjCurrent.DBWork

                        ' Looks for an existing folio by record ID and flag. An ID of 0 after the
                        ' load means none was found, so a new folio is built; otherwise only its
                        ' code and amount are updated.
                        objFolio.LoadByParentRootAndFlagParent()
                        If objFolio.ID = 0 Then
                            Dim mObjFolio As New QuaveTec.BFOFolio
                            mObjFolio.DBWork = mvarObjCurrent.DBWork
                            mObjFolio.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLServer
                            mObjFolio.InHouse = mvarObjectParent.ID


                            ' Makes sure the guest has a group folio, creating one when the first
                            ' lookup returns 0. The second lookup then returns the group the new
                            ' folio attaches to.
                            Dim IDGroupFolio As Integer = 0
                            IDGroupFolio = QuaveTec.BFOGroupFolio.GetFirstGroupFolio(mvarObjCurrent.DBWork, mvarObjectParent.ID)
                            If IDGroupFolio = 0 Then
                                Dim mObjGroup As New QuaveTec.BFOGroupFolio
                                mObjGroup.DBWork = mvarObjCurrent.DBWork
                                mObjGroup.CreateGroupFolio(mvarObjectParent.ID, 6, Nothing)
                            End If

                            mObjFolio.Parent = QuaveTec.BFOGroupFolio.GetFirstGroupFolio(mvarObjCurrent.DBWork, mvarObjectParent.ID)
                            mObjFolio.ParentRoot = mvarObjCurrent.ID
                            mObjFolio.NguoiDung = mvarCol.NguoiDung
                            mObjFolio.Guest = mvarObjCurrent.Guest.ID
                            mObjFolio.FlagType = IxdaLio.BHMDefineTypeObject.TypeFlagTypePost.OtherCharge

                            mObjFolio.NgayThang = mvarObjCurrent.NgayThang
                            mObjFolio.Ma = mvarObjCurrent.So
                            mObjFolio.SoPhong = txtRoomNo.Text.Trim
                            mObjFolio.FlagParent = mvarFlagType
                            ' For OtherCharge the description uses the name of the first detail
                            ' line, so at least one line must exist.
                            Select Case mvarFlagType
                                Case BFOGiaoDichVatTu1.TypeFlagParent.MiniBarCharge
                                    mObjFolio.DienGiai = "MiniBar - #" & mvarObjCurrent.So
                                    mObjFolio.MaTK = "202"
                                Case BFOGiaoDichVatTu1.TypeFlagParent.OtherCharge
                                    mObjFolio.DienGiai = mvarObjCurrent.ColChiTiet.Item(0).HangHoa.Ten.Trim & " -#" & mvarObjCurrent.So
                                    mObjFolio.MaTK = "205"
                            End Select
                            ' The folio posts one unit at the record's TongSoTien, e.g. a total of
                            ' 1039.5 gives SoLuong 1 and ThanhTien 1039.5.
                            mObjFolio.SoLuong = 1
                            mObjFolio.ThanhTien = mvarObjCurrent.TongSoTien
                            mObjFolio.Status = IxdaLio.BHMDefineTypeObject.TypeStatus.Activity
                            mObjFolio.Tag = IxdaLio.BHMDefineTypeObject.TypeTagDetailsObject.LaMiniBar
                            BSHotelSercurity.BSHSubFunctions.GetServeDate(mObjFolio.DateCreate, mvarObjCurrent.DBWork)
                            mObjFolio.Location = mvarOutlet

                            mObjFolio.Save()

                        Else 'update the folio code and amount
                            ' The existing folio gets the current So and TongSoTien; no new row is
                            ' created.
                            QuaveTec.BFOFolio.UpdateMaThanhTienByParentRootAndFlagParent(mvarObjCurrent.DBWork, mvarObjCurrent.So, mvarObjCurrent.TongSoTien, mvarObjCurrent.ID, mvarFlagType, mvarObjCurrent.NguoiDung.ID)

                        End If
                    End If
                End If
            End If

            ' Added to the collection whether or not it was saved above.
            mvarCol.Add(mvarObjCurrent)

            'Clone Object
            mvarObjCurrent = New BFOGiaoDichVatTu1(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.TableNameColChiTiet = mvarCol.TableNameColChiTiet

            Select Case mvarFlagType
                Case BFOGiaoDichVatTu1.TypeFlagParent.MiniBarCharge
                    Me.Text = "Input MiniBar for guest: "
                Case BFOGiaoDichVatTu1.TypeFlagParent.OtherCharge
                    Me.Text = "Input Other Services for guest: "
            End Select

            ' Clears the guest data and the detail list; ShowObject then shows the defaults for
            ' the new record: business date and default discount.
            cboGuets.Items.Clear()
            txtGuestNote.Text = ""

            lvColChiTiet.Items.Clear()
            ShowObject()

            ' Must follow ShowObject, because the text it writes enables cmdOk through
            ' txt_KeyChange. OK stays off until a room and a So are entered again.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
            cboGuets.Text = ""
            txtRoomNo.Text = ""
            txtSo.Select()
        Else
            ' Edit mode: an existing folio for this record is refreshed and the dialog closes with
            ' OK. No folio is created, and the record is not saved here.
            Dim objFolio As New QuaveTec.BFOFolio
            objFolio.ParentRoot = mvarObjCurrent.ID
            objFolio.FlagParent = mvarFlagType
            objFolio.DBWork = mvarObjCurrent.DBWork

            objFolio.LoadByParentRootAndFlagParent()
            If objFolio.ID <> 0 Then
                QuaveTec.BFOFolio.UpdateMaThanhTienByParentRootAndFlagParent(mvarObjCurrent.DBWork, mvarObjCurrent.So, mvarObjCurrent.TongSoTien, mvarObjCurrent.ID, mvarFlagType, mvarObjCurrent.NguoiDung.ID)
            End If
            DialogResult = DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Copies the controls into mvarObjCurrent. A non-empty date box stores the server date from
    ''' GetServeDate, not the typed text. An empty So takes mLib.GetMaxID. A conversion exception
    ''' shows a message, and the function returns False, its default value.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            If txtNgayThang.Text.Trim <> "" Then
                BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarObjCurrent.NgayThang, mvarObjCurrent.DBWork)
            Else : mvarObjCurrent.NgayThang = #1/1/1900#
            End If
            mvarObjCurrent.So = txtSo.Text.Trim
            If mvarObjCurrent.So.Trim = "" Then
                mvarObjCurrent.So = mLib.GetMaxID(mvarObjCurrent.TableName, mvarObjCurrent.DBWork)
            End If

            ' An empty numeric box counts as 0; any other text must be text CDbl accepts.
            mvarObjCurrent.ThanhTien = If(txtThanhTien.Text.Trim <> "", CDbl(txtThanhTien.Text.Trim), 0)
            mvarObjCurrent.TyLeGiamTru = If(txtTyLeGiamTru.Text.Trim <> "", CDbl(txtTyLeGiamTru.Text.Trim), 0)
            mvarObjCurrent.SoTienGiamTru = If(txtSoTienGiamTru.Text.Trim <> "", CDbl(txtSoTienGiamTru.Text.Trim), 0)
            mvarObjCurrent.TongSoTien = If(txtTongSoTien.Text.Trim <> "", CDbl(txtTongSoTien.Text.Trim), 0)
            mvarObjCurrent.GhiChu = txtGhiChu.Text.Trim
            ' CInt accepts the two-decimal text ShowObject writes, e.g. "5.00" gives 5; CDbl and
            ' CInt use the current culture's separators.
            mvarObjCurrent.CapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)

            mvarObjCurrent.ServicesCharge = If(txtServicesCharge.Text.Trim <> "", CDbl(txtServicesCharge.Text.Trim), 0)
            mvarObjCurrent.VATCharge = If(txtVATCharge.Text.Trim <> "", CDbl(txtVATCharge.Text.Trim), 0)
            mvarObjCurrent.FreeCharge = chkFreeCharge.Checked

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Take Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Closes with OK without taking the current entry. Records already added to mvarCol in input
    ''' mode stay there.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' OK starts disabled until a text box changes. In edit mode cmdNone is hidden, OK moves into
    ''' Cancel's place and Cancel into cmdNone's place. Cancel's location is read before it is
    ''' moved; in the other order both buttons would end up in one spot.
    ''' </summary>
    Private Sub frmGiaoDichVatTu1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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

    ''' <summary>
    ''' Only disables buttons for read-only records and never enables them again. It returns False
    ''' only when an exception occurs.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' For a record already linked to a guest (Parent is not 0), fills the room, guest note, title
    ''' and guest combo from the database. Otherwise it only clears the room box.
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

                Select Case mvarFlagType
                    Case BFOGiaoDichVatTu1.TypeFlagParent.MiniBarCharge
                        Me.Text = "Minibar for guest :" & mvarObjectParent.FullName
                    Case BFOGiaoDichVatTu1.TypeFlagParent.OtherCharge
                        Me.Text = "Other Services for guest :" & mvarObjectParent.FullName
                End Select

                mvarColParent = New BFOInHouseRoom05.BFOColInHouseMini
                mvarColParent.DBWork = mvarObjCurrent.DBWork
                ' Lists all guests checked in to that room so another guest can be chosen.
                mvarColParent.LoadByRoom(txtRoomNo.Text.Trim, BFOInHouseRoom05.BFOInHouseMini.TypeStatusRoom.CheckIn)
                mvarColParent.ShowToComboBox(cboGuets)
            Else
                txtRoomNo.Text = ""
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Column widths are fractions of the list width: 1/8, 4/8, 1/10, 1/10 minus 5 and 1.5/10. For
    ''' an 800-pixel list these are 100, 400, 80, 75 and 120, which is 775 in total.
    ''' </summary>
    Friend Function CreateHeaderListview() As Boolean
        Try
            Dim nWidthListview As Single = lvColChiTiet.Width

            lvColChiTiet.Columns.Add("Mã", CInt(nWidthListview / 8), HorizontalAlignment.Left)
            lvColChiTiet.Columns.Add("Tên", CInt(4 * nWidthListview / 8), HorizontalAlignment.Left)
            lvColChiTiet.Columns.Add("Đơn giá", CInt(nWidthListview / 10), HorizontalAlignment.Left)
            lvColChiTiet.Columns.Add("Số lượng", CInt(nWidthListview / 10 - 5), HorizontalAlignment.Right)
            lvColChiTiet.Columns.Add("Thành tiền", CInt(1.5 * (nWidthListview / 10)), HorizontalAlignment.Right)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recomputes the discount amount, service charge, VAT and total whenever ThanhTien,
    ''' TyLeGiamTru or SoTienGiamTru changes. The discount amount always comes from the rate, so a
    ''' typed SoTienGiamTru is overwritten.
    ''' </summary>
    Private Sub txtDonGia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThanhTien.TextChanged, txtTyLeGiamTru.TextChanged, txtSoTienGiamTru.TextChanged
        ' A box that CDbl rejects skips only the failing line, leaving that variable at 0, and the
        ' remaining steps still run.
        On Error Resume Next
        ' Set by ShowObject while it writes the default discount, so the totals it just loaded are
        ' not recomputed.
        If Is_PrepareData Then Return

        Dim dThanhTien, dSoTienGiamTru, dTyLeGiamTru As Double
        Dim nServicesCharge As Double
        Dim nVATCharge As Double
        Dim nSubTotal As Double

        ' TinhThanhTien Truoc
        dThanhTien = CDbl(txtThanhTien.Text.Trim)

        dTyLeGiamTru = CDbl(txtTyLeGiamTru.Text.Trim)


        ' Example: ThanhTien 1000 and rate 10 give a discount of 100 and a subtotal of 900. A 5%
        ' service charge gives 45. With 10% VAT on top of the service charge the VAT is
        ' (900+45)×10% = 94.5 and the total is 1039.5; with VAT on the subtotal only, it is 90 and
        ' the total is 1035.
        dSoTienGiamTru = dThanhTien * dTyLeGiamTru / 100
        txtSoTienGiamTru.Text = dSoTienGiamTru

        nSubTotal = dThanhTien - dSoTienGiamTru
        ' When the service charge is not included, nServicesCharge stays 0, so compounded VAT
        ' leaves it out, while the total still adds the box's text.
        If mvarIsIncludeServicesCharge Then
            nServicesCharge = System.Math.Round(nSubTotal * mLib.mOptServicesCharge / 100, 2)
            txtServicesCharge.Text = nServicesCharge
        End If

        If mLib.mChongLenThue Then
            If mvarIsIncludeVAT Then
                nVATCharge = (nServicesCharge + nSubTotal) * mLib.mOptVATCharge / 100
                txtVATCharge.Text = System.Math.Round(nVATCharge, 2)
            End If
        Else
            If mvarIsIncludeVAT Then
                nVATCharge = System.Math.Round(nSubTotal * mLib.mOptVATCharge / 100, 2)
                txtVATCharge.Text = nVATCharge
            End If
        End If

        ' Reads the two charge boxes back instead of the variables, so values left in them when a
        ' flag is off still count.
        txtTongSoTien.Text = System.Math.Round(nSubTotal + CDbl(txtServicesCharge.Text) + CDbl(txtVATCharge.Text), 2)
    End Sub

    ''' <summary>
    ''' A row whose Tag is a String opens the collection's InputData dialog to add lines. Any other
    ''' row's Tag is taken as a BFOChiTietGiaoDichVatTu1 and edited alone. Either way txtThanhTien
    ''' is then refreshed, which starts the recalculation.
    ''' </summary>
    Private Sub lvColChiTiet_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvColChiTiet.DoubleClick
        Try
            If lvColChiTiet.SelectedItems Is Nothing Then Return
            If lvColChiTiet.SelectedItems.Count = 0 Then Return
            If lvColChiTiet.SelectedItems(0) Is Nothing Then Return

            ' The detail collection needs the record's storage settings and default quantity
            ' before its dialog can save lines.
            If TypeOf (lvColChiTiet.SelectedItems(0).Tag) Is String Then
                mvarObjCurrent.ColChiTiet.DBWork = mvarObjCurrent.DBWork
                mvarObjCurrent.ColChiTiet.DataIOMethod = mvarObjCurrent.DataIOMethod
                mvarObjCurrent.ColChiTiet.TableName = mvarObjCurrent.TableNameColChiTiet
                mvarObjCurrent.ColChiTiet.SoLuongNgamDinh = mvarSoLuongNgamDinh

                If mvarObjCurrent.ColChiTiet.InputData(mvarColHangHoa, "Input Data", False, mvarIsChangePrice, mvarSoLuongNgamDinh) Then
                    lvColChiTiet.Items.Clear()
                    mvarObjCurrent.ColChiTiet.ShowToListView(lvColChiTiet, True)
                End If
            Else
                Dim mObj As BFOChiTietGiaoDichVatTu1 = CType(lvColChiTiet.SelectedItems(0).Tag, BFOChiTietGiaoDichVatTu1)
                If mObj.Show(mvarColHangHoa, "Update Data") Then
                    mObj.ShowToListView(lvColChiTiet, lvColChiTiet.SelectedItems(0).Index)
                End If
            End If
            txtThanhTien.Text = mvarObjCurrent.ColChiTiet.TongSoTien
            If mvarIsGenNoiDung Then
                txtGhiChu.Text = mvarObjCurrent.ColChiTiet.GenNoiDung.Trim
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the charged guest with the combo item, which must be a BFOInHouseMini; cmdOk later
    ''' reads its ID and GuestID.
    ''' </summary>
    Private Sub cboGuets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGuets.SelectedIndexChanged
        Try
            mvarObjectParent = CType(cboGuets.SelectedItem, BFOInHouseRoom05.BFOInHouseMini)
            Select Case mvarFlagType
                Case BFOGiaoDichVatTu1.TypeFlagParent.MiniBarCharge
                    Me.Text = "Minibar for guest :" & mvarObjectParent.FullName
                Case BFOGiaoDichVatTu1.TypeFlagParent.OtherCharge
                    Me.Text = "Other Services for guest :" & mvarObjectParent.FullName
            End Select
            txtGuestNote.Text = mvarObjectParent.Comments
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Enter reuses the double-click path. Delete asks for confirmation, then deletes the detail
    ''' object, removes it from the collection and the list, and refreshes txtThanhTien so the
    ''' totals are recomputed. String-tagged rows cannot be deleted.
    ''' </summary>
    Private Sub lvColChiTiet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvColChiTiet.KeyDown
        Try
            Dim mObj As BFOChiTietGiaoDichVatTu1
            Select Case e.KeyCode
                Case Keys.Enter
                    If lvColChiTiet.SelectedItems Is Nothing Then Return
                    lvColChiTiet_DoubleClick(lvColChiTiet.SelectedItems, Nothing)

                Case Keys.Delete
                    If lvColChiTiet.SelectedItems Is Nothing Then Return
                    If lvColChiTiet.SelectedItems.Count = 0 Then Return
                    If TypeOf (lvColChiTiet.SelectedItems(0).Tag) Is String Then Return

                    If MessageBox.Show("Are you sure delete this item?", "Comfirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Return

                    mObj = CType(lvColChiTiet.SelectedItems(0).Tag, BFOChiTietGiaoDichVatTu1)
                    mObj.Delete()
                    mvarObjCurrent.ColChiTiet.Remove(mObj)
                    lvColChiTiet.Items.Remove(lvColChiTiet.SelectedItems(0))
                    txtThanhTien.Text = mvarObjCurrent.ColChiTiet.TongSoTien
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Selects the first row on entry, so Enter or Delete always has a target; errors are ignored.
    ''' </summary>
    Private Sub lvColChiTiet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvColChiTiet.GotFocus
        Try
            If lvColChiTiet.Items.Count = 0 Then Exit Sub
            If lvColChiTiet.SelectedItems.Count = 0 Then
                lvColChiTiet.Items.Item(0).Selected = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the guest checked in to the typed room, shows their name and note, fills the guest
    ''' combo and, for a company guest, sets the discount rate.
    ''' </summary>
    Private Sub txtRoomNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoomNo.LostFocus
        Dim dDiscount As Double
        Try
            If txtRoomNo.Text.Trim = "" Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            mvarObjectParent = New BFOInHouseRoom05.BFOInHouseMini
            mvarColParent = New BFOInHouseRoom05.BFOColInHouseMini

            ' The connection comes from the collection in input mode and from the record in edit
            ' mode.
            If mvarInputData Then
                mvarObjectParent.DBWork = mvarCol.DBWork
                mvarObjectParent.DataIOMethod = mvarCol.DataIOMethod
            Else
                mvarObjectParent.DBWork = mvarObjCurrent.DBWork
                mvarObjectParent.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            mvarObjectParent.LoadByRoom(txtRoomNo.Text.Trim, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)

            ' After the not-found message the code continues, so the record's Parent becomes 0 and
            ' the combo is still reloaded.
            If mvarObjectParent.ID = 0 Then
                MessageBox.Show("Guest In House of Room " & txtRoomNo.Text.Trim & " not found!" & Chr(13) & "Please choise other room!", "Choise Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRoomNo.Select()
            Else
                Select Case mvarFlagType
                    Case BFOGiaoDichVatTu1.TypeFlagParent.MiniBarCharge
                        Me.Text = "Input MiniBar for the guest: " & mvarObjectParent.FullName
                    Case BFOGiaoDichVatTu1.TypeFlagParent.OtherCharge
                        Me.Text = "Input Other Services for the guest: " & mvarObjectParent.FullName
                End Select
            End If
            mvarObjCurrent.Parent = mvarObjectParent.ID
            txtGuestNote.Text = mvarObjectParent.Comments

            mvarColParent.DBWork = mvarObjectParent.DBWork
            mvarColParent.LoadByRoom(txtRoomNo.Text.Trim, BFOInHouseRoom05.BFOInHouseMini.TypeStatusRoom.CheckIn)
            mvarColParent.ShowToComboBox(cboGuets)

            ' Only MiniBarCharge looks up a company rate. For the other flags dDiscount stays 0
            ' and the rate box is set to 0. Because Is_PrepareData is not set here, the write
            ' recomputes the totals.
            If mvarObjectParent.CompanyID <> 0 Then
                Select Case mvarFlagType
                    Case BFOGiaoDichVatTu1.TypeFlagParent.MiniBarCharge
                        dDiscount = SyviVex.BLHDiscountComAgent.LoadLastDiscountMiniBar(mvarObjectParent.DBWork, mvarObjectParent.CompanyID)
                    Case BFOGiaoDichVatTu1.TypeFlagParent.LaundryCharge
                    Case BFOGiaoDichVatTu1.TypeFlagParent.TelephoneCharge
                    Case BFOGiaoDichVatTu1.TypeFlagParent.OtherCharge
                End Select
                txtTyLeGiamTru.Text = System.Math.Round(dDiscount, 2)
            End If
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the record's ID, the user who last updated it and TGTN, but only when a NguoiDung is
    ''' attached.
    ''' </summary>
    Private Sub frmGiaoDichVatTu1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        If Not mvarObjCurrent.NguoiDung Is Nothing Then
            MessageBox.Show("Object ID: " & mvarObjCurrent.ID & Chr(13) & _
            "Cập nhật bởi người dùng: " & mvarObjCurrent.NguoiDung.UserName & " tại thời điểm " & CStr(mvarObjCurrent.TGTN), "Setcurity", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The room and So boxes together decide OK here: both must be non-empty.
    ''' </summary>
    Private Sub txtRoomNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoomNo.TextChanged, txtSo.TextChanged
        cmdOk.Enabled = (txtRoomNo.Text.Trim <> "") And (txtSo.Text.Trim <> "")
    End Sub


    ''' <summary>
    ''' Any of these boxes getting non-empty text enables OK, without checking room or So. sender is
    ''' late-bound.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.TextChanged, txtThanhTien.TextChanged, txtTyLeGiamTru.TextChanged, txtSoTienGiamTru.TextChanged, txtTongSoTien.TextChanged, txtGhiChu.TextChanged, txtTGTN.TextChanged, txtNguoiDung.TextChanged, txtCapDo.TextChanged, txtServicesCharge.TextChanged, txtVATCharge.TextChanged
        If sender.text.trim <> "" Then
            cmdOk.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter acts like Tab, moving through the fields.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSo.KeyDown, txtNgayThang.KeyDown, txtThanhTien.KeyDown, txtTyLeGiamTru.KeyDown, txtSoTienGiamTru.KeyDown, txtTongSoTien.KeyDown, txtGhiChu.KeyDown, txtTGTN.KeyDown, txtNguoiDung.KeyDown, txtCapDo.KeyDown, txtServicesCharge.KeyDown, txtVATCharge.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Editable boxes turn yellow while focused; txt_UnHilight sets them back to white. sender is
    ''' late-bound.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSo.GotFocus, txtNgayThang.GotFocus, txtThanhTien.GotFocus, txtTyLeGiamTru.GotFocus, txtSoTienGiamTru.GotFocus, txtTongSoTien.GotFocus, txtGhiChu.GotFocus, txtTGTN.GotFocus, txtNguoiDung.GotFocus, txtCapDo.GotFocus, txtServicesCharge.GotFocus, txtVATCharge.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSo.LostFocus, txtNgayThang.LostFocus, txtThanhTien.LostFocus, txtTyLeGiamTru.LostFocus, txtSoTienGiamTru.LostFocus, txtTongSoTien.LostFocus, txtGhiChu.LostFocus, txtTGTN.LostFocus, txtNguoiDung.LostFocus, txtCapDo.LostFocus, txtServicesCharge.LostFocus, txtVATCharge.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' mLib.IsNumber decides which key presses are kept; rejected keys are discarded. The service
    ''' charge and VAT boxes are not filtered.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCapDo.KeyPress, txtThanhTien.KeyPress, txtTongSoTien.KeyPress, txtTyLeGiamTru.KeyPress, txtSoTienGiamTru.KeyPress, txtNguoiDung.KeyPress
        If Not mLib.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Numeric boxes are set to "0" so the CDbl calls in the recalculation succeed. These writes
    ''' raise the TextChanged handlers, including the recalculation and the one that enables OK.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtNgayThang.Text = ""
            txtSo.Text = ""
            txtThanhTien.Text = "0"
            txtTyLeGiamTru.Text = "0"
            txtSoTienGiamTru.Text = "0"
            txtTongSoTien.Text = "0"
            txtGhiChu.Text = ""

            txtNguoiDung.Text = "0"
            txtCapDo.Text = "0"
            txtTGTN.Text = ""

            txtRoomNo.Text = ""
            cboGuets.Text = ""

            txtServicesCharge.Text = "0"
            txtVATCharge.Text = "0"
            chkFreeCharge.Checked = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Reset Controls", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the record into the controls. #1/1/1900# counts as an unset date. Zero amounts show as
    ''' 0; other amounts get group separators and two decimals in the current culture, e.g. 1234.5
    ''' becomes "1,234.50".
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                If mvarObjCurrent.ID = 0 Then
                    ' A new record shows the business date, which is #1/1/1900# unless the caller
                    ' set one.
                    txtNgayThang.Text = dBusinessDate
                Else : txtNgayThang.Text = IIf(.NgayThang <> #1/1/1900#, .NgayThang, dBusinessDate)
                End If
                txtSo.Text = .So
                If Not mvarObjectParent Is Nothing Then
                    ' FindStringExact returns -1 when the name is missing, which leaves the combo
                    ' with no selection.
                    cboGuets.SelectedIndex = cboGuets.FindStringExact(mvarObjectParent.FullName.Trim)
                End If
                txtThanhTien.Text = IIf(.ThanhTien <> 0, .ThanhTien.ToString("###,###,###,##0.00"), 0)
                txtTyLeGiamTru.Text = IIf(.TyLeGiamTru <> 0, .TyLeGiamTru.ToString("###,###,###,##0.00"), 0)
                txtSoTienGiamTru.Text = IIf(.SoTienGiamTru <> 0, .SoTienGiamTru.ToString("###,###,###,##0.00"), 0)
                txtTongSoTien.Text = IIf(.TongSoTien <> 0, .TongSoTien.ToString("###,###,###,##0.00"), 0)
                txtGhiChu.Text = .GhiChu

                txtCapDo.Text = IIf(.CapDo <> 0, .CapDo.ToString("###,###,###,##0.00"), 0)
                ' An unset TGTN shows today's date.
                txtTGTN.Text = IIf(.TGTN <> #1/1/1900#, .TGTN.ToString("MM/dd/yyyy"), Date.Today)

                txtServicesCharge.Text = IIf(.ServicesCharge <> 0, .ServicesCharge.ToString("###,###,###,##0.00"), 0)
                txtVATCharge.Text = IIf(.VATCharge <> 0, .VATCharge.ToString("###,###,###,##0.00"), 0)
                chkFreeCharge.Checked = .FreeCharge

                ' A new record without a rate gets DiscountDefault. Only this write is shielded
                ' from the recalculation; the amount writes above do raise it.
                If mvarObjCurrent.ID = 0 Then
                    If (txtTyLeGiamTru.Text.Trim = "0") Or (txtTyLeGiamTru.Text.Trim = "") Then
                        Is_PrepareData = True
                        txtTyLeGiamTru.Text = mvarDiscountDefault
                        Is_PrepareData = False
                    End If

                End If

            End With

            ShowColChiTiet()

            ' Printing stays disabled for a record that has not been saved.
            If mvarObjCurrent.ID = 0 Then
                cmdPrint.Enabled = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Fills the form's own detail list, including the add-new row.
    ''' </summary>
    Public Function ShowColChiTiet() As Boolean
        Try
            mvarObjCurrent.ColChiTiet.ShowToListView(lvColChiTiet, True)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same rendering into any ListView, with the add-new row optional.
    ''' </summary>
    Public Function ShowColChiTiet(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean
        Try
            mvarObjCurrent.ColChiTiet.ShowToListView(Lv, AddNew)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Recalculation guard; only ShowObject sets it, and only around its default-discount write.
    ''' </summary>
    Dim Is_PrepareData As Boolean = False

End Class
