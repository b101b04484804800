' Holds one group bill for a hotel stay and moves it between database rows, a modal dialog and
' list views. Loading runs the table's _Load procedure and copies the row's columns into fields by
' position. It then closes the reader and loads the user and this bill's lines and payments by the
' bill's ID. Saving writes the row first and takes the new ID on an insert, then hands that ID to
' each line and payment as its Parent; the SQL Server saves and delete also log the action when
' IsSpyAction is set. SQL Server and Access have separate overloads, picked by an IsAccess
' argument, using DBWork or ACCWork. Show must wire the dialog's controls to the WithEvents fields
' before ShowObject fills them.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms

Imports BLData60.BNHDataLibrary
Imports IxdaLio.BHMDefineTypeObject

Imports BNH_SECURYTY05
Imports BSHotelSercurity.BSHSubFunctions

''' <summary>
''' Each instance is one row of the table named in the constructor, DATA_FOGroupFolio unless another
''' name is passed, together with a lines collection and a payments collection that load, save and
''' delete alongside it.
''' </summary>
Public Class BFOGroupFolio : Inherits BLData60.BNHBaseDataClass
    'Count and Name Info
    'Count myInstance
    Private Shared mintCount As Integer
    Private mvarCountMe As Integer

    ''' <summary>
    ''' Stays empty until the first SQL Server Save, which makes a new Guid for it. Copy clears it
    ''' again, so a copied bill gets its own value when it is saved.
    ''' </summary>
    Private mvarGUID As System.Guid
    Private mvarInHouseGUID As System.Guid
    ''' <summary>
    ''' HotelID, HotelGUID and InHouseGUID are sent only by the SQL Server Save. None of the
    ''' GetObject overloads reads them back from the row, so after a load they keep whatever value
    ''' the caller set.
    ''' </summary>
    Private mvarHotelID As Integer
    Private mvarHotelGUID As System.Guid

    Public Property HotelGUID() As System.Guid
        Get
            HotelGUID = mvarHotelGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarHotelGUID = Value
        End Set
    End Property
    Public Property HotelID() As Integer
        Get
            HotelID = mvarHotelID
        End Get
        Set(ByVal Value As Integer)
            mvarHotelID = Value
        End Set
    End Property
    Public Property InHouseGUID() As System.Guid
        Get
            InHouseGUID = mvarInHouseGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarInHouseGUID = Value
        End Set
    End Property
    Public Property GUID() As System.Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarGUID = Value
        End Set
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    Private mvarDiaChi As String
    Public Property DiaChi() As String
        Get
            DiaChi = mvarDiaChi
        End Get
        Set(ByVal Value As String)
            mvarDiaChi = Value
        End Set
    End Property

    Private mvarConVoucher As Boolean
    Public Property ConVoucher() As Boolean
        Get
            ConVoucher = mvarConVoucher
        End Get
        Set(ByVal Value As Boolean)
            mvarConVoucher = False
        End Set
    End Property
    Private mvarFlagParent As TypeFlagParent
    Public Property FlagParent() As TypeFlagParent
        Get
            FlagParent = mvarFlagParent
        End Get
        Set(ByVal Value As TypeFlagParent)
            mvarFlagParent = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning InHouse through the property also sets mvarIsLoadedInHouse. The GetObject
    ''' overloads write mvarInHouse directly, so loading from the database leaves that flag
    ''' unchanged.
    ''' </summary>
    Private mvarInHouse As Integer
    Private mvarIsLoadedInHouse As Boolean
    Public Property InHouse() As Integer
        Get
            InHouse = mvarInHouse
        End Get
        Set(ByVal Value As Integer)
            mvarInHouse = Value
            mvarIsLoadedInHouse = True
        End Set
    End Property

    Private mvarLocation As Integer
    Public Property Location() As Integer
        Get
            Location = mvarLocation
        End Get
        Set(ByVal Value As Integer)
            mvarLocation = Value
        End Set
    End Property

    Private mvarRebate As Boolean
    Public Property Rebate() As Boolean
        Get
            Rebate = mvarRebate
        End Get
        Set(ByVal Value As Boolean)
            mvarRebate = Value
        End Set
    End Property
    Private mvarMaSoThue As String
    Public Property MaSoThue() As String
        Get
            MaSoThue = mvarMaSoThue
        End Get
        Set(ByVal Value As String)
            mvarMaSoThue = Value
        End Set
    End Property
    Private mvarTenCongTy As String
    Public Property TenCongTy() As String
        Get
            TenCongTy = mvarTenCongTy
        End Get
        Set(ByVal Value As String)
            mvarTenCongTy = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts True, so each SQL Server Save, SaveUpdateFolio and Delete writes an audit entry
    ''' unless a caller clears it first. The Access overloads do not read this flag.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
    Private mvarTenKhach As String
    Public Property TenKhach() As String
        Get
            TenKhach = mvarTenKhach
        End Get
        Set(ByVal Value As String)
            mvarTenKhach = Value
        End Set
    End Property
    Private mvarReportFileNameFolio As String
    Public Property ReportFileNameFolio() As String
        Get
            ReportFileNameFolio = mvarReportFileNameFolio
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameFolio = Value
        End Set
    End Property
    Private mvarReportFileNameDraft As String
    Public Property ReportFileNameDraft() As String
        Get
            ReportFileNameDraft = mvarReportFileNameDraft
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameDraft = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing is stored here. The value is read from the lines collection on each call, so it
    ''' follows lines as they are added or removed.
    ''' </summary>
    Public ReadOnly Property Balance() As Double
        Get
            Balance = mvarColFolios.Balance
        End Get
    End Property
#Region "Common Property Header"
    Private mvarAudited As Boolean
    Public Property Audited() As Boolean
        Get
            Audited = mvarAudited
        End Get
        Set(ByVal Value As Boolean)
            mvarAudited = Value
        End Set
    End Property
    Private mvarDateCreate As Date
    Public Property DateCreate() As Date
        Get
            DateCreate = mvarDateCreate
        End Get
        Set(ByVal Value As Date)
            mvarDateCreate = Value
        End Set
    End Property
    Private mvarFlagTypePost As TypeFlagTypePost
    Public Property FlagTypePost() As TypeFlagTypePost
        Get
            FlagTypePost = mvarFlagTypePost
        End Get
        Set(ByVal Value As TypeFlagTypePost)
            mvarFlagTypePost = Value
        End Set
    End Property
    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Private mvarParent As Integer
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Private mvarSo As String
    Public Property So() As String
        Get
            So = mvarSo
        End Get
        Set(ByVal Value As String)
            mvarSo = Value
        End Set
    End Property
    Private mvarNgayThang As Date
    ''' <summary>
    ''' The value is exposed as a String but stored as a Date. Both directions use Visual Basic's
    ''' date conversion with the current culture: the constructor's 1/1/1900 comes back as that
    ''' culture's short date text, and text assigned here must parse as a date.
    ''' </summary>
    Public Property NgayThang() As String
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As String)
            mvarNgayThang = Value
        End Set
    End Property

    Private mvarTongSoTien As Double
    Public Property TongSoTien() As Double
        Get
            ' Lazy fallback. While the stored total is 0, each read takes TongChiPhi from the
            ' lines collection and keeps it. For example, a bill loaded with 0 and lines totalling
            ' 500 returns 500 and stores it. A total that really is zero is recomputed on every
            ' read.
            If mvarTongSoTien = 0 Then
                mvarTongSoTien = mvarColFolios.TongChiPhi
            End If
            TongSoTien = mvarTongSoTien
        End Get
        Set(ByVal Value As Double)
            mvarTongSoTien = Value
        End Set
    End Property

    Private mvarStatus As TypeStatus
    ''' <summary>
    ''' The field is typed as TypeStatus but the property takes and returns an Integer, so any
    ''' integer can be stored, including ones with no matching enum member.
    ''' </summary>
    Public Property Status() As Integer
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property
    Private mvarFlagType As Integer
    Public Property FlagType() As Integer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property
    Private mvarTongSoDaTT As Double
    Public Property TongSoDaTT() As Double
        Get
            TongSoDaTT = mvarTongSoDaTT
        End Get
        Set(ByVal Value As Double)
            mvarTongSoDaTT = Value
        End Set
    End Property
    ''' <summary>
    ''' Created empty by the constructor. The loads fill in only its ID from column 8 and then call
    ''' its own Load, and the saves send only that ID. CreateGroupFolio hands the same user object
    ''' to each bill it makes.
    ''' </summary>
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property


    Private mvarTGTN As Date
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    Private mvarCapDo As Integer
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    ''' <summary>
    ''' Created by the constructor and reloaded by GetObject with this bill's ID as the parent key.
    ''' The saves set each member's Parent to this bill's ID before writing it.
    ''' </summary>
    Private mvarColFolios As BFOColFolio
    Public Property ColFolios() As BFOColFolio
        Get
            ColFolios = mvarColFolios
        End Get
        Set(ByVal Value As BFOColFolio)
            mvarColFolios = Value
        End Set
    End Property
    ''' <summary>
    ''' When set, it replaces the lines collection's table name just before each load. When Nothing,
    ''' the collection keeps its own table name. TableNameColPayments works the same way for
    ''' payments.
    ''' </summary>
    Private mvarTableNameColFolios As String
    Public Property TableNameColFolios() As String
        Get
            TableNameColFolios = mvarTableNameColFolios
        End Get
        Set(ByVal Value As String)
            mvarTableNameColFolios = Value
        End Set
    End Property
    Private mvarColPayments As BFOColPayment
    Public Property ColPayments() As BFOColPayment
        Get
            ColPayments = mvarColPayments
        End Get
        Set(ByVal Value As BFOColPayment)
            mvarColPayments = Value
        End Set
    End Property
    Private mvarTableNameColPayments As String
    Public Property TableNameColPayments() As String
        Get
            TableNameColPayments = mvarTableNameColPayments
        End Get
        Set(ByVal Value As String)
            mvarTableNameColPayments = Value
        End Set
    End Property

#End Region


#Region "Common UI"
    ''' <summary>
    ''' Returns True only when the dialog closes with OK. Cancel or any other close leaves the
    ''' function's default of False. An exception during setup is shown in a message box and also
    ''' returns False.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmGroupFolio
        Try
            With frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                'Set Control Value to Object
                .mObject = Me
                ' Must run before ShowObject. It assigns the form's controls to the WithEvents
                ' fields that ShowObject writes to and that the handlers below listen on; without
                ' it those fields are Nothing and the first assignment throws.
                SetControlToObject(frm)
                'Set Object Value to Control
                .PrepareControls()
                ' The controls are already hooked at this point, so filling them raises
                ' TextChanged. Any non-empty value then enables cmdOK through txt_KeyChange before
                ' the user types anything.
                ShowObject()
                .SetStatusControls()
                ' Blocks until the user closes the form. The form reads and writes this object
                ' through mObject while it is open.
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                ' The form is disposed inside the Try. An exception earlier in the block goes to
                ' the Catch, and this line is not reached.
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ' Objects for UI
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents txtSo As System.Windows.Forms.TextBox
    Private WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Private WithEvents txtTongSoTien As System.Windows.Forms.TextBox
    Private WithEvents txtStatus As System.Windows.Forms.TextBox
    Private WithEvents txtFlagType As System.Windows.Forms.TextBox
    Private WithEvents txtTongSoDaTT As System.Windows.Forms.TextBox
    Private WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Private WithEvents txtTGTN As System.Windows.Forms.TextBox
    Private WithEvents txtCapDo As System.Windows.Forms.TextBox

    Private WithEvents lvColFolios As System.Windows.Forms.ListView
    Private WithEvents lvColPayments As System.Windows.Forms.ListView

    ''' <summary>
    ''' Late-bound: the form is typed Object and its members are looked up by name at run time. A
    ''' form without one of these controls throws, the error is shown, and the function returns
    ''' False, leaving the earlier fields already assigned.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtSo = mForm.txtSo
            txtNgayThang = mForm.txtNgayThang
            txtTongSoTien = mForm.txtTongSoTien
            txtStatus = mForm.txtStatus
            txtFlagType = mForm.txtFlagType
            txtTongSoDaTT = mForm.txtTongSoDaTT
            cboNguoiDung = mForm.cboNguoiDung
            txtTGTN = mForm.txtTGTN
            txtCapDo = mForm.txtCapDo

            lvColFolios = mForm.lvColFolios
            lvColPayments = mForm.lvColPayments

            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the bound controls to their empty state. Text boxes become blank, numeric boxes
    ''' become "0", and the user combo's text is cleared. The mForm argument is not used; the fields
    ''' set by SetControlToObject are used instead.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtSo.Text = ""
            txtNgayThang.Text = ""
            txtTongSoTien.Text = "0"
            txtStatus.Text = "0"
            txtFlagType.Text = "0"
            txtTongSoDaTT.Text = "0"
            cboNguoiDung.Text = ""
            txtTGTN.Text = ""
            txtCapDo.Text = "0"

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the dialog from the fields, then fills both list views. A zero value in a numeric box
    ''' shows as "0" instead of the formatted text.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        'Show Object to controls
        Try
            txtSo.Text = mvarSo
            txtNgayThang.Text = mvarNgayThang
            ' The custom format groups digits and always keeps two decimals, using the current
            ' culture's separators. In en-US, 1234.5 shows as "1,234.50" and 0.5 shows as ".50",
            ' because # puts no leading zero before the point.
            txtTongSoTien.Text = IIf(mvarTongSoTien <> 0, mvarTongSoTien.ToString("###,###,###,###.00"), 0)
            ' Integer fields go through the same decimal format, so a status of 2 shows as "2.00".
            ' TakeObject reads these boxes back with CInt.
            txtStatus.Text = IIf(mvarStatus <> 0, CInt(mvarStatus).ToString("###,###,###,###.00"), 0)
            txtFlagType.Text = IIf(mvarFlagType <> 0, mvarFlagType.ToString("###,###,###,###.00"), 0)
            txtTongSoDaTT.Text = IIf(mvarTongSoDaTT <> 0, mvarTongSoDaTT.ToString("###,###,###,###.00"), 0)
            ' FindStringExact returns -1 when no item matches the user's name, and setting
            ' SelectedIndex to -1 clears the combo's selection.
            cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(mvarNguoiDung.UserName)
            ' 1/1/1900 is the constructor's "not set" value. In that case the box shows the
            ' current date and time; otherwise it shows month/day/year.
            txtTGTN.Text = IIf(mvarTGTN <> #01/01/1900#, mvarTGTN.ToString("MM/dd/yyyy"), Date.Now)
            txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString("###,###,###,###.00"), 0)

            ShowColFolios()
            ShowColPayments()

            ' A bill that has not been saved yet has ID 0, so its print button is disabled. A
            ' saved bill leaves the button as the form set it.
            If Me.ID = 0 Then
                Me.cmdPrint.Enabled = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#Region "COLFolios"
    ''' <summary>
    ''' Draws the lines into the dialog's own list view and passes False for AddNew. The overload
    ''' below defaults AddNew to True. Both show errors in a message box and never set a return
    ''' value, so they return False.
    ''' </summary>
    Public Function ShowColFolios() As Boolean
        Try
            mvarColFolios.ShowToListView(lvColFolios, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function ShowColFolios(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean
        Try
            mvarColFolios.ShowToListView(Lv, AddNew)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "COLPayments"
    ''' <summary>
    ''' Same pattern as ShowColFolios, using the payments collection and the dialog's payment list
    ''' view.
    ''' </summary>
    Public Function ShowColPayments() As Boolean
        Try
            mvarColPayments.ShowToListView(lvColPayments, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function ShowColPayments(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean
        Try
            mvarColPayments.ShowToListView(Lv, AddNew)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Copies the dialog back into the fields. A blank numeric box becomes 0, while text that
    ''' cannot convert throws and is shown, leaving the fields assigned up to that point. The user
    ''' combo is not read back. Returns True only when every conversion succeeds.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            mvarSo = txtSo.Text.Trim
            mvarNgayThang = txtNgayThang.Text.Trim
            mvarTongSoTien = If(txtTongSoTien.Text.Trim <> "", CDbl(txtTongSoTien.Text.Trim), 0)
            mvarStatus = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
            mvarFlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
            mvarTongSoDaTT = If(txtTongSoDaTT.Text.Trim <> "", CDbl(txtTongSoDaTT.Text.Trim), 0)
            ' The box's text is ignored and the current time is stored. The SQL Server saves then
            ' pass this field to GetServeDate before binding it.
            mvarTGTN = Date.Now
            mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region "Data Access"
    ''' <summary>
    ''' Access version. It reads only columns 0 to 14. The company, address, tax number, rebate,
    ''' parent flag, stay, location and voucher fields keep their current values. The IsAccess
    ''' argument only selects this overload.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            ' Reads one row at most. If the query returns nothing, the fields keep their old
            ' values, and the lines and payments are still loaded using whatever mvarID already
            ' holds.
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarSo = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarNgayThang = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarTongSoTien = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarStatus = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarFlagType = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarTongSoDaTT = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarTGTN = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarFlagTypePost = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarDateCreate = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarAudited = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarTenKhach = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
            End If
            ' The reader is closed before the child loads, which run their own commands on the
            ' same connection; a connection with an open reader cannot start another one.
            myReader.Close()
            mvarNguoiDung.ACCWork = Me.ACCWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load(True)
            ' Applies the table name override just before the load, so changing TableNameColFolios
            ' after a load only affects the next load.
            If TableNameColFolios IsNot Nothing Then mvarColFolios.TableName = TableNameColFolios
            mvarColFolios.ACCWork = Me.ACCWork
            mvarColFolios.LoadByParent(mvarID, True)
            If TableNameColPayments IsNot Nothing Then mvarColPayments.TableName = TableNameColPayments
            mvarColPayments.ACCWork = Me.ACCWork
            mvarColPayments.LoadByParent(mvarID, True)
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' SQL Server version. It maps columns 0 to 22 by position, so the _Load procedure must return
    ''' them in exactly this order. Columns 15 to 22 are the fields that the Access version skips.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarSo = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarNgayThang = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarTongSoTien = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarStatus = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarFlagType = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarTongSoDaTT = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarTGTN = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarFlagTypePost = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarDateCreate = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarAudited = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarTenKhach = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                mvarTenCongTy = IIf(myReader.IsDBNull(15), "", myReader.GetValue(15))
                mvarDiaChi = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))
                mvarMaSoThue = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
                mvarRebate = IIf(myReader.IsDBNull(18), False, myReader.GetValue(18))
                mvarFlagParent = IIf(myReader.IsDBNull(19), 0, myReader.GetValue(19))
                mvarInHouse = IIf(myReader.IsDBNull(20), 0, myReader.GetValue(20))
                mvarLocation = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                mvarConVoucher = IIf(myReader.IsDBNull(22), False, myReader.GetValue(22))
            End If
            myReader.Close()
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()
            If TableNameColFolios IsNot Nothing Then mvarColFolios.TableName = TableNameColFolios
            mvarColFolios.DBWork = Me.DBWork
            mvarColFolios.LoadByParent(mvarID)
            If TableNameColPayments IsNot Nothing Then mvarColPayments.TableName = TableNameColPayments
            mvarColPayments.DBWork = Me.DBWork
            mvarColPayments.LoadByParent(mvarID)
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same mapping as the previous overload. After the row is read, the stay number from the row
    ''' is replaced by the caller's mObjInHouse.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader, ByRef mObjInHouse As Integer) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarSo = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarNgayThang = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarTongSoTien = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarStatus = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarFlagType = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarTongSoDaTT = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarTGTN = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarFlagTypePost = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarDateCreate = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarAudited = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarTenKhach = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                mvarTenCongTy = IIf(myReader.IsDBNull(15), "", myReader.GetValue(15))
                mvarDiaChi = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))
                mvarMaSoThue = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
                mvarRebate = IIf(myReader.IsDBNull(18), False, myReader.GetValue(18))
                mvarFlagParent = IIf(myReader.IsDBNull(19), 0, myReader.GetValue(19))
                mvarInHouse = IIf(myReader.IsDBNull(20), 0, myReader.GetValue(20))
                mvarLocation = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                mvarConVoucher = IIf(myReader.IsDBNull(22), False, myReader.GetValue(22))
            End If
            myReader.Close()
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()
            ' Runs after the row has been read, so the caller's value wins even when the row had
            ' its own InHouse. For example, a row with InHouse 0 loaded with mObjInHouse 40 ends
            ' with 40.
            mvarInHouse = mObjInHouse
            If TableNameColFolios IsNot Nothing Then mvarColFolios.TableName = TableNameColFolios
            mvarColFolios.DBWork = Me.DBWork
            mvarColFolios.LoadByParent(mvarID)
            If TableNameColPayments IsNot Nothing Then mvarColPayments.TableName = TableNameColPayments
            mvarColPayments.DBWork = Me.DBWork
            mvarColPayments.LoadByParent(mvarID)
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads by the current ID. The caller sets ID first, and an ID with no matching row leaves the
    ''' other fields unchanged. Returns False if GetObject fails or the command throws.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim SQLString As String
        Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Try
            ' The procedure name is built from the table name. With the default table this gives
            ' DATA_FOGroupFolio_Load, and the constructor taking a table name changes it.
            SQLString = Me.TableName & "_Load"
            CMD.CommandText = SQLString
            CMD.Connection = Me.DBWork
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            CMD.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = CMD.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            CMD = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads like Load() but stores mObjInHouse as the bill's InHouse. The result of GetObject is
    ''' not checked here.
    ''' </summary>
    Public Overloads Function Load(ByRef mObjInHouse As Integer) As Boolean
        Dim SQLString As String
        Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Try
            SQLString = Me.TableName & "_Load"
            CMD.CommandText = SQLString
            CMD.Connection = Me.DBWork
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            CMD.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = CMD.ExecuteReader
            GetObject(myReader, mObjInHouse)
            myReader = Nothing
            CMD = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Access version, using ACCWork and the same procedure name. The IsAccess value is not read;
    ''' it only selects the overload.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim CMD As OleDb.OleDbCommand = New OleDb.OleDbCommand
        Try
            SQLString = Me.TableName & "_Load"
            CMD.CommandText = SQLString
            CMD.Connection = Me.ACCWork
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            CMD.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDb.OleDbDataReader = CMD.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            CMD = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks the bill up by the So field instead of the ID, using the table's _Load_BySo procedure.
    ''' So must be set before calling.
    ''' </summary>
    Public Function LoadBySo() As Boolean
        Dim SQLString As String
        Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Try
            SQLString = Me.TableName & "_Load_BySo"
            CMD.CommandText = SQLString
            CMD.Connection = Me.DBWork
            CMD.Parameters.AddWithValue("@mvarSo", mvarSo)
            CMD.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = CMD.ExecuteReader
            If Not GetObject(myReader) Then Return False
            CMD = Nothing
            LoadBySo = True
        Catch ex As Exception
            ' Unlike the other loads, a failure shows no message and simply returns False.
            LoadBySo = False
        End Try
    End Function

    ''' <summary>
    ''' Access counterpart of LoadBySo, using the same _Load_BySo procedure name on ACCWork.
    ''' </summary>
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim CMD As OleDb.OleDbCommand = New OleDb.OleDbCommand
        Try
            SQLString = Me.TableName & "_Load_BySo"
            CMD.CommandText = SQLString
            CMD.Connection = Me.ACCWork
            CMD.Parameters.AddWithValue("@mvarSo", mvarSo)
            CMD.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDb.OleDbDataReader = CMD.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            CMD = Nothing
            LoadByMa = True
        Catch ex As Exception
            LoadByMa = False
        End Try
    End Function

    ''' <summary>
    ''' Writes the bill like Save but sends none of the two GUIDs, HotelID or HotelGUID. Each line
    ''' gets this bill's ID and then UpdateParent with the user's ID, instead of a full save.
    ''' Payments are fully saved.
    ''' </summary>
    Public Function SaveUpdateFolio() As Boolean
        Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim IsUpdate As Boolean
        ' ID 0 means the bill has never been saved. It selects _Insert with @mvarID as an output
        ' parameter; any other ID selects _Update with @mvarID as an input.
        If mvarID = 0 Then
            CMD.CommandText = Me.TableName & "_Insert"
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            ' The insert procedure returns the new identity through this parameter, which is read
            ' back after ExecuteNonQuery.
            CMD.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsUpdate = True
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            CMD.CommandText = Me.TableName & "_Update"
        End If
        CMD.Connection = Me.DBWork
        CMD.CommandType = CommandType.StoredProcedure
        CMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        CMD.Parameters.AddWithValue("@mvarSo", mvarSo)
        CMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        CMD.Parameters.AddWithValue("@mvarTongSoTien", mvarTongSoTien)
        CMD.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        CMD.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        CMD.Parameters.AddWithValue("@mvarTongSoDaTT", mvarTongSoDaTT)
        CMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' mvarTGTN is passed to GetServeDate before it is bound, so the value stored is whatever
        ' that call leaves in the field.
        GetServeDate(mvarTGTN, Me.DBWork)
        CMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        CMD.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        CMD.Parameters.AddWithValue("@mvarFlagTypePost", mvarFlagTypePost)
        CMD.Parameters.AddWithValue("@mvarDateCreate", mvarDateCreate)
        CMD.Parameters.AddWithValue("@mvarAudited", mvarAudited)
        CMD.Parameters.AddWithValue("@mvarTenKhach", mvarTenKhach)
        CMD.Parameters.AddWithValue("@mvarTenCongTy", mvarTenCongTy)
        CMD.Parameters.AddWithValue("@mvarDiaChi", mvarDiaChi)
        CMD.Parameters.AddWithValue("@mvarMaSoThue", mvarMaSoThue)
        CMD.Parameters.AddWithValue("@mvarRebate", mvarRebate)
        CMD.Parameters.AddWithValue("@mvarFlagParent", mvarFlagParent)
        CMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        CMD.Parameters.AddWithValue("@mvarLocation", mvarLocation)
        CMD.Parameters.AddWithValue("@mvarConVoucher", mvarConVoucher)
        Try
            CMD.ExecuteNonQuery()
            ' Runs only on an insert. It takes the new ID before the audit entry and the children
            ' use it, so both see the real ID instead of 0.
            If mvarID = 0 Then mvarID = CInt(CMD.Parameters("@mvarID").Value)
            ' The audit entry is written only after the main row succeeds. If it throws, the Catch
            ' returns False and the lines and payments below are not written, even though the bill
            ' row has already been written.
            If mvarIsSpyAction = True Then
                Dim Spy As New BSHotelSercurity.BSTheoDoiHanhDong
                Spy.DBWork = Me.DBWork
                Spy.DataIOMethod = Me.DataIOMethod
                Spy.Parent = mvarNguoiDung
                Spy.ObjectID = mvarID
                If IsUpdate Then
                    ' IsUpdate was set before the command ran, so 71 is logged for an update and
                    ' 72 for an insert, even though mvarID has changed by now. Table code 53 is
                    ' the same one Delete uses.
                    Spy.ActionID = 71
                Else
                    Spy.ActionID = 72
                End If
                Spy.TableID = 53
                GetServeDate(Spy.NgayThang, Me.DBWork)
                Spy.Save()
            End If
            ' Each line is given the connection and this bill's ID before being written. The order
            ' matters: an insert above must finish first, or the lines would be tied to ID 0.
            For Each F As BFOFolio In mvarColFolios
                F.DBWork = Me.DBWork
                F.DataIOMethod = Me.DataIOMethod
                F.Parent = mvarID
                F.UpdateParent(mvarNguoiDung.ID)
            Next
            For Each P As BFOPayment In mvarColPayments
                P.DBWork = Me.DBWork
                P.DataIOMethod = Me.DataIOMethod
                P.Parent = mvarID
                P.Save()
            Next
            SaveUpdateFolio = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SaveUpdateFolio = False
        End Try
        CMD = Nothing
    End Function

    ''' <summary>
    ''' Writes the row through _Insert or _Update, then logs the action if IsSpyAction is set, then
    ''' saves each line and payment with this bill's ID as Parent. An exception part-way leaves the
    ''' earlier writes in place and returns False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim IsUpdate As Boolean
        If mvarID = 0 Then
            CMD.CommandText = Me.TableName & "_Insert"
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            CMD.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsUpdate = True
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            CMD.CommandText = Me.TableName & "_Update"
        End If
        CMD.Connection = Me.DBWork
        CMD.CommandType = CommandType.StoredProcedure
        CMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        CMD.Parameters.AddWithValue("@mvarSo", mvarSo)
        CMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        CMD.Parameters.AddWithValue("@mvarTongSoTien", mvarTongSoTien)
        CMD.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        CMD.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        CMD.Parameters.AddWithValue("@mvarTongSoDaTT", mvarTongSoDaTT)
        CMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        GetServeDate(mvarTGTN, Me.DBWork)
        CMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        CMD.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        CMD.Parameters.AddWithValue("@mvarFlagTypePost", mvarFlagTypePost)
        CMD.Parameters.AddWithValue("@mvarDateCreate", mvarDateCreate)
        CMD.Parameters.AddWithValue("@mvarAudited", mvarAudited)
        CMD.Parameters.AddWithValue("@mvarTenKhach", mvarTenKhach)
        CMD.Parameters.AddWithValue("@mvarTenCongTy", mvarTenCongTy)
        CMD.Parameters.AddWithValue("@mvarDiaChi", mvarDiaChi)
        CMD.Parameters.AddWithValue("@mvarMaSoThue", mvarMaSoThue)
        CMD.Parameters.AddWithValue("@mvarRebate", mvarRebate)
        CMD.Parameters.AddWithValue("@mvarFlagParent", mvarFlagParent)
        CMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        CMD.Parameters.AddWithValue("@mvarLocation", mvarLocation)
        CMD.Parameters.AddWithValue("@mvarConVoucher", mvarConVoucher)
        ' An empty GUID is replaced before binding, so every SQL Server save sends a non-empty
        ' value; later saves reuse the same one.
        If mvarGUID = System.Guid.Empty Then mvarGUID = System.Guid.NewGuid()
        CMD.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        CMD.Parameters.AddWithValue("@mvarInHouseGUID", mvarInHouseGUID)
        CMD.Parameters.AddWithValue("@mvarHotelID", mvarHotelID)
        CMD.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
        ' Everything from here runs in one Try. An error in any child save is shown and makes Save
        ' return False, while the bill row and the children already saved stay written.
        Try
            CMD.ExecuteNonQuery()
            If mvarID = 0 Then mvarID = CInt(CMD.Parameters("@mvarID").Value)
            If mvarIsSpyAction = True Then
                Dim Spy As New BSHotelSercurity.BSTheoDoiHanhDong
                Spy.DBWork = Me.DBWork
                Spy.DataIOMethod = Me.DataIOMethod
                Spy.Parent = mvarNguoiDung
                Spy.ObjectID = mvarID
                If IsUpdate Then
                    Spy.ActionID = 71
                Else
                    Spy.ActionID = 72
                End If
                Spy.TableID = 53
                GetServeDate(Spy.NgayThang, Me.DBWork)
                Spy.Save()
            End If
            For Each F As BFOFolio In mvarColFolios
                F.DBWork = Me.DBWork
                F.DataIOMethod = Me.DataIOMethod
                F.Parent = mvarID
                F.Save()
            Next
            For Each P As BFOPayment In mvarColPayments
                P.DBWork = Me.DBWork
                P.DataIOMethod = Me.DataIOMethod
                P.Parent = mvarID
                P.Save()
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        CMD = Nothing
    End Function

    ''' <summary>
    ''' Access version. OleDb matches parameters by position, not by name, so the insert's list
    ''' starts at Parent while the update's starts with ID. The Access procedures must take them in
    ''' that order.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim CMD As OleDb.OleDbCommand = New OleDb.OleDbCommand
        If mvarID = 0 Then
            CMD.CommandText = Me.TableName & "_Insert"
        Else
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            CMD.CommandText = Me.TableName & "_Update"
        End If
        CMD.Connection = Me.ACCWork
        CMD.CommandType = CommandType.StoredProcedure
        CMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        CMD.Parameters.AddWithValue("@mvarSo", mvarSo)
        CMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        CMD.Parameters.AddWithValue("@mvarTongSoTien", mvarTongSoTien)
        CMD.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        CMD.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        CMD.Parameters.AddWithValue("@mvarTongSoDaTT", mvarTongSoDaTT)
        CMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        CMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        CMD.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        CMD.Parameters.AddWithValue("@mvarFlagTypePost", mvarFlagTypePost)
        CMD.Parameters.AddWithValue("@mvarDateCreate", mvarDateCreate)
        CMD.Parameters.AddWithValue("@mvarAudited", mvarAudited)
        CMD.Parameters.AddWithValue("@mvarTenKhach", mvarTenKhach)
        CMD.Parameters.AddWithValue("@mvarTenCongTy", mvarTenCongTy)
        CMD.Parameters.AddWithValue("@mvarDiaChi", mvarDiaChi)
        CMD.Parameters.AddWithValue("@mvarMaSoThue", mvarMaSoThue)
        CMD.Parameters.AddWithValue("@mvarRebate", mvarRebate)
        CMD.Parameters.AddWithValue("@mvarFlagParent", mvarFlagParent)
        CMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        CMD.Parameters.AddWithValue("@mvarLocation", mvarLocation)
        CMD.Parameters.AddWithValue("@mvarConVoucher", mvarConVoucher)
        Try
            CMD.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim CMDID As New OleDb.OleDbCommand
                CMDID.Connection = Me.ACCWork
                ' @@IDENTITY is the last identity generated on this connection. It must run on
                ' the same ACCWork connection, straight after the insert and before any child
                ' insert. If it fails, mvarID stays 0 and Save returns False before the lines and
                ' payments below are saved.
                CMDID.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = CInt(CMDID.ExecuteScalar())
                    CMDID = Nothing
                Catch ex As Exception
                    CMDID = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            ' Children are saved through their Access overload with this bill's ID. Unlike the SQL
            ' Server path, this path does not pass them the connection or DataIOMethod, and writes
            ' no audit entry.
            For Each F As BFOFolio In mvarColFolios
                F.Parent = mvarID
                F.Save(True)
            Next
            For Each P As BFOPayment In mvarColPayments
                P.Parent = mvarID
                P.Save(True)
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        CMD = Nothing
    End Function
#End Region

#Region "Control Events"
    ''' <summary>
    ''' Enables OK when a bound box gets non-empty text, including text written by ShowObject.
    ''' Nothing here disables it again when a box is cleared.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSo.TextChanged, txtNgayThang.TextChanged, txtTongSoTien.TextChanged, txtStatus.TextChanged, txtFlagType.TextChanged, txtTongSoDaTT.TextChanged, txtTGTN.TextChanged, txtCapDo.TextChanged
        If sender.text.trim <> "" Then cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter in any bound box moves focus to the next control by sending a Tab keystroke.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSo.KeyDown, txtNgayThang.KeyDown, txtTongSoTien.KeyDown, txtStatus.KeyDown, txtFlagType.KeyDown, txtTongSoDaTT.KeyDown, txtTGTN.KeyDown, txtCapDo.KeyDown
        If e.KeyCode = Keys.Return Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Editable boxes turn yellow while focused and back to white when focus leaves; read-only
    ''' boxes keep their colour. sender is late-bound, so only controls with ReadOnly and BackColor
    ''' can be wired here.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSo.GotFocus, txtNgayThang.GotFocus, txtTongSoTien.GotFocus, txtStatus.GotFocus, txtFlagType.GotFocus, txtTongSoDaTT.GotFocus, txtTGTN.GotFocus, txtCapDo.GotFocus
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSo.LostFocus, txtNgayThang.LostFocus, txtTongSoTien.LostFocus, txtStatus.LostFocus, txtFlagType.LostFocus, txtTongSoDaTT.LostFocus, txtTGTN.LostFocus, txtCapDo.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.White
    End Sub
#End Region

    ' Class Constructor
    Public Sub New()
        ' Every field that a load or the UI reads without a null check is set here: empty strings
        ' for text, 1/1/1900 for dates, and new user, lines and payments objects. GetObject,
        ' ShowObject and the saves would otherwise throw on Nothing.
        MyBase.New()
        mintCount += 1
        mvarCountMe = mintCount
        mvarGUID = System.Guid.Empty

        mvarInHouseGUID = System.Guid.Empty
        mvarHotelGUID = System.Guid.Empty

        mvarSo = ""
        ' The string property stores a Date, so this date literal is the "not set" value for the
        ' bill date, as it is for TGTN below.
        mvarNgayThang = #1/1/1900#

        mvarNguoiDung = New BNH_SECURYTY05.BSNguoiDung

        mvarTGTN = #1/1/1900#

        mvarColFolios = New BFOColFolio
        mvarColPayments = New BFOColPayment

        mvarTenKhach = ""
        mvarTenCongTy = ""
        mvarDiaChi = ""
        mvarMaSoThue = ""

        Me.TableName = "DATA_FOGroupFolio"
    End Sub
    ''' <summary>
    ''' Same setup as the constructor without arguments, then the default table name is replaced by
    ''' Table. All stored-procedure names are built from that name, for example Table &amp; "_Load".
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount += 1
        mvarCountMe = mintCount
        mvarGUID = System.Guid.Empty

        mvarInHouseGUID = System.Guid.Empty
        mvarHotelGUID = System.Guid.Empty

        mvarSo = ""
        mvarNgayThang = #1/1/1900#

        mvarNguoiDung = New BNH_SECURYTY05.BSNguoiDung

        mvarTGTN = #1/1/1900#

        mvarColFolios = New BFOColFolio
        mvarColPayments = New BFOColPayment

        mvarTenKhach = ""
        mvarTenCongTy = ""
        mvarDiaChi = ""
        mvarMaSoThue = ""

        Me.TableName = "DATA_FOGroupFolio"
        Me.TableName = Table
    End Sub


    ''' <summary>
    ''' Blocks keys that IsNumber rejects in the numeric boxes. Setting Handled stops the character
    ''' before it reaches the box.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTongSoTien.KeyPress, txtStatus.KeyPress, txtFlagType.KeyPress, txtTongSoDaTT.KeyPress, txtCapDo.KeyPress
        If IsNumber(e) = False Then
            e.Handled = True
        End If
    End Sub
#Region "ListView Extension"

    ''' <summary>
    ''' Adds a row with one blank subitem per column, so a 3-column view gets Text plus 3
    ''' subitems. Tag keeps this object so a selected row maps back to it. Up to 4 columns are
    ''' filled in the order So, date, total, paid; more than 4 fill the first 4. Totals are
    ''' written unformatted, e.g. 1234.5 shows as "1234.5".
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        'Create a ListView Item
        'Assign Object to Lv Object then add subitems
        'Return Lv item back
        Dim mLV As ListView
        Try
            Dim Item As ListViewItem
            Dim I As Integer
            If TypeOf Lv Is ListView Then
                mLV = CType(Lv, ListView)
                Item = mLV.Items.Add("")
                For I = 1 To mLV.Columns.Count
                    Item.SubItems.Add("")
                Next
            Else
                Item = CType(Lv, ListViewItem)
            End If
            With Item
                .Tag = Me
                Select Case mLV.Columns.Count
                    Case 1
                        .Text = mvarSo

                    Case 2
                        .Text = mvarSo
                        .SubItems(1).Text = mvarNgayThang

                    Case 3
                        .Text = mvarSo
                        .SubItems(1).Text = mvarNgayThang
                        .SubItems(2).Text = mvarTongSoTien

                    Case Is >= 4
                        .Text = mvarSo
                        .SubItems(1).Text = mvarNgayThang
                        .SubItems(2).Text = mvarTongSoTien
                        .SubItems(3).Text = mvarTongSoDaTT

                End Select
            End With
            Item = Nothing
            mLV = Nothing

            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the existing row at index nPos instead of adding a new one. The row needs at least
    ''' as many subitems as the column count, like one made by the first overload, or SubItems(n)
    ''' throws and the error is shown. An nPos outside the list also throws.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        'Create a ListView Item
        'Assign Object to Lv Object then add subitems
        'Return Lv item back
        Dim mLv As ListView
        Try
            Dim Item As ListViewItem
            If TypeOf Lv Is ListView Then
                mLv = CType(Lv, ListView)
                Item = mLv.Items(nPos)
            Else
                Item = CType(Lv, ListViewItem)
            End If
            With Item
                .Tag = Me
                Select Case mLv.Columns.Count
                    Case 1
                        .Text = mvarSo

                    Case 2
                        .Text = mvarSo
                        .SubItems(1).Text = mvarNgayThang

                    Case 3
                        .Text = mvarSo
                        .SubItems(1).Text = mvarNgayThang
                        .SubItems(2).Text = mvarTongSoTien

                    Case Is >= 4
                        .Text = mvarSo
                        .SubItems(1).Text = mvarNgayThang
                        .SubItems(2).Text = mvarTongSoTien
                        .SubItems(3).Text = mvarTongSoDaTT

                End Select
            End With
            Item = Nothing
            mLv = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region 'ListView Extension
#Region "Copy"
    ''' <summary>
    ''' Returns an unsaved duplicate with ID 0, an empty GUID and new collections holding copies of
    ''' each line and payment. IsSave chooses whether to save it at once, and IsAccess chooses which
    ''' Save is used. On error, the message is shown and the function returns whatever Copy held at
    ''' that point.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOGroupFolio
        Try
            Copy = New BFOGroupFolio
            ' MemberwiseClone copies fields one by one, so reference fields such as the user
            ' object are shared with the original. Only the collections are replaced below.
            Copy = CType(Me.MemberwiseClone(), BFOGroupFolio)
            ' The New on the line above added one to the shared counter, and the clone takes that
            ' number. For example, after four objects the clone reports Count = 5.
            Copy.mvarCountMe = mintCount
            Copy.ID = 0
            Copy.GUID = System.Guid.Empty
            ' New collections so the copied lines and payments are not added to the original's
            ' lists, which MemberwiseClone would otherwise have shared.
            Copy.ColFolios = New BFOColFolio
            Copy.ColPayments = New BFOColPayment
            'Copy ColFolios
            For Each F As BFOFolio In mvarColFolios
                ' Zeroed IDs send each copied line and payment down the insert path on the next
                ' save, which then sets Parent to the new bill's ID.
                Dim objCopy As BFOFolio = F.Copy()
                objCopy.ID = 0
                objCopy.Parent = 0
                Copy.ColFolios.Add(objCopy)
            Next
            'Copy ColPayments
            For Each P As BFOPayment In mvarColPayments
                Dim objCopy As BFOPayment = P.Copy()
                objCopy.Parent = 0
                Copy.ColPayments.Add(objCopy)
            Next
            'Save it 
            If IsSave = True Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

#End Region


    ''' <summary>
    ''' Returns True at once for a bill never saved (ID 0). Otherwise it deletes the children first,
    ''' then the row, then logs action 65 if IsSpyAction is set. A failed delete is shown and
    ''' returns False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        '########### Delete ColFolios ##########
        For Each FOF As BFOFolio In mvarColFolios
            FOF.DeleteByParent()
            Exit For
        Next
        For Each FOF As BFOPayment In mvarColPayments
            FOF.DeleteByParent()
            Exit For
        Next
        ' A new command replaces the one created at the top. The _Delete procedure is called with
        ' this bill's ID.
        CMD = New SqlClient.SqlCommand
        CMD.CommandText = Me.TableName & "_Delete"
        CMD.Connection = Me.DBWork
        CMD.CommandType = CommandType.StoredProcedure

        CMD.Parameters.AddWithValue("@mvarID", mvarID)
        'Execute CMD 
        Try
            CMD.ExecuteNonQuery()
            If mvarIsSpyAction = True Then
                Dim Spy As New BSHotelSercurity.BSTheoDoiHanhDong
                Spy.DBWork = Me.DBWork
                Spy.DataIOMethod = Me.DataIOMethod

                Spy.Parent = mvarNguoiDung
                Spy.ObjectID = mvarID
                Spy.ActionID = 65
                Spy.TableID = 53
                GetServeDate(Spy.NgayThang, Me.DBWork)
                Spy.Save()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        CMD = Nothing
    End Function
    ''' <summary>
    ''' Access version: same order of children first, then the row, on ACCWork, with no audit entry.
    ''' A failed delete is shown and returns False.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim CMD As OleDb.OleDbCommand = New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        '########### Delete ColFolios ##########
        For Each FOF As BFOFolio In mvarColFolios
            FOF.DeleteByParent(True)
            Exit For
        Next
        For Each FOF As BFOPayment In mvarColPayments
            FOF.DeleteByParent(True)
            Exit For
        Next
        CMD = New OleDb.OleDbCommand
        CMD.CommandText = TableName() & "_Delete"
        CMD.Connection = Me.ACCWork
        CMD.CommandType = CommandType.StoredProcedure

        CMD.Parameters.AddWithValue("@mvarID", mvarID)
        'Execute CMD 
        Try
            CMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        CMD = Nothing
    End Function
    Public Function DeleteByParent() As Boolean
        Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        CMD = New SqlClient.SqlCommand
        CMD.CommandText = TableName() & "_Delete_ByParent"
        CMD.Connection = Me.DBWork
        CMD.CommandType = CommandType.StoredProcedure

        CMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        'Execute CMD 
        Try
            CMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        CMD = Nothing
    End Function
    ''' <summary>
    ''' Access counterpart, running the same _Delete_ByParent procedure on ACCWork with the Parent
    ''' value.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim CMD As OleDb.OleDbCommand = New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        CMD = New OleDb.OleDbCommand
        CMD.CommandText = TableName() & "_Delete_ByParent"
        CMD.Connection = Me.ACCWork
        CMD.CommandType = CommandType.StoredProcedure

        CMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        'Execute CMD 
        Try
            CMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        CMD = Nothing
    End Function

    ''' <summary>
    ''' Builds a payment description: method name plus currency name, or plus card issuer when there
    ''' is no currency, or the method alone. Each payment overwrites the result, so the last
    ''' payment's text is returned; with no payments it returns Nothing.
    ''' </summary>
    Public ReadOnly Property PaymentFullName() As String
        Get
            ' Errors are skipped instead of raised. A payment with no PaymentBy just leaves the
            ' previous result in place and the loop moves to the next payment.
            On Error Resume Next
            For Each mP As BFOPayment In mvarColPayments
                If mP.DonViTienTe IsNot Nothing Then
                    PaymentFullName = mP.PaymentBy.Ten & "  " & mP.DonViTienTe.Ten & " "
                Else
                    If mP.CCMadeBy IsNot Nothing Then
                        PaymentFullName = mP.PaymentBy.Ten & "  " & mP.CCMadeBy.Ten & " "
                    Else
                        PaymentFullName = mP.PaymentBy.Ten & " "
                    End If
                End If
            Next
        End Get
    End Property

    Public Function Print(Optional ByVal Draft As Boolean = True) As Boolean

    End Function
    'Phân tích doanh thu theo từng nguồn
    Public Function PhanTichDoanhThuTheoNguon(ByRef nSC As Double, ByRef nTax As Double, ByRef nRoom As Double, _
        ByRef nCafe As Double, ByRef nBBQ As Double, ByRef nMiniBar As Double, ByRef nLaudry As Double, ByRef nMisc As Double, ByRef nTransaport As Double) As Boolean
        Try
            For Each mFolio As BFOColFolio In mvarColFolios

            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Makes Value new bills for stay mObjIH. Each one gets this object's connection, DataIOMethod
    ''' and user, the stay GUID, and the date and creation date filled through GetServeDate, and is
    ''' saved at once. For example, Value 3 writes three rows with the same InHouse.
    ''' </summary>
    Public Function CreateGroupFolio(ByRef mObjIH As Integer, ByRef InHouseGUID As System.Guid, ByRef Value As Integer, Optional ByRef mColReturn As BFOColGroupFolio = Nothing) As Boolean
        Try
            ' A stay of 0 exits before anything is written, returning False. A Value of 0 or less
            ' skips the loop and returns True.
            If mObjIH = 0 Then Exit Function
            For I = 1 To Value
                Dim mGroup As New BFOGroupFolio
                mGroup.DBWork = Me.DBWork
                mGroup.DataIOMethod = Me.DataIOMethod
                GetServeDate(mGroup.NgayThang, Me.DBWork)
                GetServeDate(mGroup.DateCreate, Me.DBWork)
                mGroup.InHouseGUID = InHouseGUID
                mGroup.InHouse = mObjIH
                mGroup.NguoiDung = NguoiDung
                mGroup.Save()
                ' Each saved bill is also added to mColReturn when one is given, so the caller
                ' receives the new IDs; otherwise the new objects go out of scope after saving.
                If mColReturn IsNot Nothing Then
                    mColReturn.Add(mGroup)
                End If

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as the overload above except that no stay GUID is set, so each new bill's InHouseGUID
    ''' stays empty.
    ''' </summary>
    Public Function CreateGroupFolio(ByRef mObjIH As Integer, ByRef Value As Integer, Optional ByRef mColReturn As BFOColGroupFolio = Nothing) As Boolean
        Try
            If mObjIH = 0 Then Exit Function
            For I = 1 To Value
                Dim mGroup As New BFOGroupFolio
                mGroup.DBWork = Me.DBWork
                mGroup.DataIOMethod = Me.DataIOMethod
                GetServeDate(mGroup.NgayThang, Me.DBWork)
                GetServeDate(mGroup.DateCreate, Me.DBWork)
                mGroup.InHouse = mObjIH
                mGroup.NguoiDung = NguoiDung
                mGroup.Save()
                If mColReturn IsNot Nothing Then
                    mColReturn.Add(mGroup)
                End If

            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs DATA_FOGroupFolio_FirstFolio for stay IDCheck and returns the first column of the first
    ''' row as an Integer. A DBNull result keeps the default of 0, as does a query with no rows,
    ''' because converting Nothing to Integer gives 0. Errors are shown and return 0.
    ''' </summary>
    Public Shared Function GetFirstGroupFolio(ByRef DBW As SqlConnection, ByVal IDCheck As Integer) As Integer
        Try
            Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim SQLString As String
            SQLString = "DATA_FOGroupFolio_FirstFolio"
            'Create SQLCommand
            CMD.CommandText = SQLString
            CMD.Connection = DBW
            CMD.Parameters.AddWithValue("@mvarInHouse", IDCheck)
            CMD.CommandType = CommandType.StoredProcedure
            Dim rResult As Object = CMD.ExecuteScalar
            If Not IsDBNull(rResult) Then
                GetFirstGroupFolio = CType(rResult, Integer)
            End If
            CMD = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Main Folio", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Calls the same procedure as GetFirstGroupFolio but converts the first column to a Guid, so
    ''' that column must hold a Guid for the call to succeed. A DBNull result returns Guid.Empty.
    ''' </summary>
    Public Shared Function GetFirstGroupFolio_GUID(ByRef DBW As SqlConnection, ByVal IDCheck As Integer) As System.Guid
        Try
            Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim SQLString As String
            SQLString = "DATA_FOGroupFolio_FirstFolio"
            'Create SQLCommand
            CMD.CommandText = SQLString
            CMD.Connection = DBW
            CMD.Parameters.AddWithValue("@mvarInHouse", IDCheck)
            CMD.CommandType = CommandType.StoredProcedure
            Dim rResult As Object = CMD.ExecuteScalar
            If Not IsDBNull(rResult) Then
                GetFirstGroupFolio_GUID = CType(rResult, Guid)
            End If
            CMD = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Main Folio", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Reads ID and GUID pairs from DATA_FOGroupFolio_FirstFolioGUID and returns the ID through the
    ''' function result and the GUID through guidMain.
    ''' </summary>
    Public Shared Function GetFirstGroupFolio(ByRef DBW As SqlConnection, ByVal IDCheck As Integer, ByRef guidMain As System.Guid) As Integer
        Try
            Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim SQLString As String
            SQLString = "DATA_FOGroupFolio_FirstFolioGUID"
            'Create SQLCommand
            CMD.CommandText = SQLString
            CMD.Connection = DBW
            CMD.Parameters.AddWithValue("@mvarInHouse", IDCheck)
            CMD.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = CMD.ExecuteReader
            Dim ID As Integer = 0
            ' Every row overwrites the previous one, so the last row wins. For example, rows (5,
            ' g1) and (7, g2) return 7 and set guidMain to g2. With no rows the result is 0 and
            ' guidMain is left unchanged.
            While myReader.Read

                ID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                guidMain = IIf(myReader.IsDBNull(1), Guid.Empty, myReader.GetValue(1))

            End While
            myReader.Close()
            GetFirstGroupFolio = ID
            CMD = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Main Folio", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Returns the net sum of a bill's lines. Any error returns 0 without a message, so a failure
    ''' looks the same as an empty bill.
    ''' </summary>
    Public Shared Function GetTotalRevenueGroupFolio(ByRef DBW As SqlConnection, ByVal GroupFolioID As Integer) As Double
        Try
            Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim SQLString As String
            ' Subtracts the THANHTIEN1 total from the THANHTIEN total over lines with this parent,
            ' leaving out rows with FlagParent 9 or status 1. For example, totals of 1,000 and 200
            ' give 800.
            SQLString = "Select SUM(THANHTIEN)-SUM(THANHTIEN1) from DATA_FOFolio where Parent=@Parent and FlagParent <>9 and status<>1 "
            'Create SQLCommand
            CMD.CommandText = SQLString
            CMD.Connection = DBW
            CMD.CommandType = CommandType.Text
            CMD.Parameters.AddWithValue("@Parent", GroupFolioID)
            Dim rResult As Object = CMD.ExecuteScalar
            ' SUM over no matching rows returns NULL, which arrives as DBNull and leaves the
            ' result at 0.
            If Not IsDBNull(rResult) Then
                GetTotalRevenueGroupFolio = CType(rResult, Double)
            End If
            CMD = Nothing
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Reads the stay number from a group bill's row by ID. A missing row gives Nothing and a NULL
    ''' column gives DBNull, and both return 0.
    ''' </summary>
    Public Shared Function GetInHouseID(ByRef DBW As SqlConnection, ByVal FolioID As Integer) As Integer
        Try
            Dim CMD As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim SQLString As String
            SQLString = "SELECT InHouse FROM DATA_FOGroupFolio WHERE ID=@ID"
            'Create SQLCommand
            CMD.CommandText = SQLString
            CMD.Connection = DBW
            CMD.CommandType = CommandType.Text
            CMD.Parameters.AddWithValue("@ID", FolioID)
            Dim rResult As Object = CMD.ExecuteScalar
            If Not IsDBNull(rResult) Then
                GetInHouseID = CType(rResult, Integer)
            End If
            CMD = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get InHouse By Folio ID", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' How many bills CreateGroupFolio makes for a stay (its Value): SINGLE_FOLIO, one.
    ''' </summary>
    Public Enum enumGroupFolioType
        SINGLE_FOLIO = 1
    End Enum
End Class
