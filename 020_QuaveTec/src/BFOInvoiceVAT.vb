Imports System.Data.SqlClient

''' <summary>
''' A VAT invoice written for a stay or a bill (table DATA_FOInvoiceVAT): number, date, amount,
''' payment method and currency, the guest or company it is made out to with address and tax code,
''' the stay (InHouse), the bill (Folio) and the record it was made from (ParentRoot). Entered in
''' frmInvoiceVAT; procedures TableName_Insert/_Update.
''' </summary>
Public Class BFOInvoiceVAT
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>State of an invoice: 0 issued, 1 cancelled.</summary>
    Public Enum TypeStatusInvoice As Integer
        Active = 0
        Cancel = 1
    End Enum
    ''' <summary>
    ''' Zero means the invoice has not been stored yet; Save picks the insert procedure for it and
    ''' afterwards replaces it with the ID the procedure returns.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParentRoot As Integer
    ''' <summary>
    ''' 1/1/1900 stands for "no date": ShowObject shows it as an empty box, while Save passes it to
    ''' the procedure unchanged, so rows get that value rather than NULL.
    ''' </summary>
    Private mvarNgayThang As Date = #1/1/1900#
    Private mvarSo As String = ""
    Private mvarSoTien As Double
    Private mvarPTThanhToan As Integer
    Private mvarDVTienTe As Integer
    ''' <summary>
    ''' Created up front so that ShowObject can read UserName and Save can read ID without a null
    ''' check; if the property is set to Nothing, both calls throw, catch the error and return
    ''' False.
    ''' </summary>
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung = New BNH_SECURYTY05.BSNguoiDung
    Private mvarCapDo As Integer
    ''' <summary>
    ''' Uses the same 1/1/1900 "no date" value as mvarNgayThang, with the same handling in
    ''' ShowObject and Save.
    ''' </summary>
    Private mvarTGTN As Date = #1/1/1900#
    ''' <summary>
    ''' Starts as Active because that member is 0, the Integer default.
    ''' </summary>
    Private mvarStatus As TypeStatusInvoice
    Private mvarFlagType As Integer
    Private mvarIsContinue As Boolean
    Private mvarGroupMe As Integer
    Private mvarFolio As Integer
    Private mvarGuestName As String = ""
    ''' <summary>
    ''' The string fields start as empty strings so that Save never passes Nothing, which ADO.NET
    ''' would treat as a missing argument to the procedure.
    ''' </summary>
    Private mvarCompany As String = ""
    Private mvarAddress As String = ""
    Private mvarVATCode As String = ""
    Private mvarInHouse As Integer
    Private mvarReportFileName As String = ""

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property ParentRoot() As Integer
        Get
            ParentRoot = mvarParentRoot
        End Get
        Set(ByVal Value As Integer)
            mvarParentRoot = Value
        End Set
    End Property
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    Public Property So() As String
        Get
            So = mvarSo
        End Get
        Set(ByVal Value As String)
            mvarSo = Value
        End Set
    End Property
    Public Property SoTien() As Double
        Get
            SoTien = mvarSoTien
        End Get
        Set(ByVal Value As Double)
            mvarSoTien = Value
        End Set
    End Property
    Public Property PTThanhToan() As Integer
        Get
            PTThanhToan = mvarPTThanhToan
        End Get
        Set(ByVal Value As Integer)
            mvarPTThanhToan = Value
        End Set
    End Property
    Public Property DVTienTe() As Integer
        Get
            DVTienTe = mvarDVTienTe
        End Get
        Set(ByVal Value As Integer)
            mvarDVTienTe = Value
        End Set
    End Property
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    Public Property Status() As TypeStatusInvoice
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As TypeStatusInvoice)
            mvarStatus = Value
        End Set
    End Property
    Public Property FlagType() As Integer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property
    Public Property IsContinue() As Boolean
        Get
            IsContinue = mvarIsContinue
        End Get
        Set(ByVal Value As Boolean)
            mvarIsContinue = Value
        End Set
    End Property
    Public Property GroupMe() As Integer
        Get
            GroupMe = mvarGroupMe
        End Get
        Set(ByVal Value As Integer)
            mvarGroupMe = Value
        End Set
    End Property
    Public Property Folio() As Integer
        Get
            Folio = mvarFolio
        End Get
        Set(ByVal Value As Integer)
            mvarFolio = Value
        End Set
    End Property
    Public Property GuestName() As String
        Get
            GuestName = mvarGuestName
        End Get
        Set(ByVal Value As String)
            mvarGuestName = Value
        End Set
    End Property
    Public Property Company() As String
        Get
            Company = mvarCompany
        End Get
        Set(ByVal Value As String)
            mvarCompany = Value
        End Set
    End Property
    Public Property Address() As String
        Get
            Address = mvarAddress
        End Get
        Set(ByVal Value As String)
            mvarAddress = Value
        End Set
    End Property
    Public Property VATCode() As String
        Get
            VATCode = mvarVATCode
        End Get
        Set(ByVal Value As String)
            mvarVATCode = Value
        End Set
    End Property
    Public Property InHouse() As Integer
        Get
            InHouse = mvarInHouse
        End Get
        Set(ByVal Value As Integer)
            mvarInHouse = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Save builds the procedure names from TableName, so this constructor targets
    ''' DATA_FOInvoiceVAT_Insert and DATA_FOInvoiceVAT_Update.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.TableName = "DATA_FOInvoiceVAT"
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Shows this invoice in the dialog's controls (the dialog's input mode calls it for each fresh
    ''' invoice). A date of 1/1/1900 shows as a blank box.
    ''' </summary>
    Friend Function ShowObject(ByRef frm As frmInvoiceVAT) As Boolean
        Try
            With frm
                ' Numbers go into Text through implicit conversion, so they are formatted with the
                ' current culture and nothing is added.
                .txtParentRoot.Text = mvarParentRoot
                ' Both IIf branches are evaluated, which is harmless here because
                ' ToShortDateString works for any date, the 1/1/1900 value included.
                .txtNgayThang.Text = IIf(mvarNgayThang <> #1/1/1900#, mvarNgayThang.ToShortDateString(), "")
                .txtSo.Text = mvarSo
                .txtSoTien.Text = mvarSoTien
                .txtPTThanhToan.Text = mvarPTThanhToan
                .txtDVTienTe.Text = mvarDVTienTe
                ' FindStringExact returns -1 when no entry matches, and setting -1 clears the
                ' selection, so a user missing from the list shows as nothing selected.
                .cboNguoiDung.SelectedIndex = .cboNguoiDung.FindStringExact(mvarNguoiDung.UserName)
                .txtCapDo.Text = mvarCapDo
                .txtTGTN.Text = IIf(mvarTGTN <> #1/1/1900#, mvarTGTN.ToShortDateString(), "")
                ' CInt makes the box show 0 or 1 rather than Active or Cancel.
                .txtStatus.Text = CInt(mvarStatus)
                .txtFlagType.Text = mvarFlagType
                .chkIsContinue.Checked = mvarIsContinue
                .txtGroupMe.Text = mvarGroupMe
                .txtFolio.Text = mvarFolio
                .txtGuestName.Text = mvarGuestName
                .txtCompany.Text = mvarCompany
                .txtAddress.Text = mvarAddress
                .txtVATCode.Text = mvarVATCode
                .txtInHouse.Text = mvarInHouse
            End With
            Return True
        Catch ex As Exception
            ' Controls filled before the failing line keep their new values; the caller learns of
            ' the failure only through the False result.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.</summary>
    Public Overrides Function Save() As Boolean
        Dim CMD As New SqlCommand
        If mvarID = 0 Then
            CMD.CommandText = Me.TableName & "_Insert"
            ' The output parameter gets its Integer type from the value 0, so the procedure can
            ' write the new key into it.
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            CMD.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            CMD.CommandText = Me.TableName & "_Update"
            ' On update, the same parameter is an ordinary input that tells the procedure which
            ' row to change.
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
        End If
        ' ExecuteNonQuery needs this connection to be open already; if it is not, the exception is
        ' caught below and Save returns False.
        CMD.Connection = Me.DBWork
        CMD.CommandType = CommandType.StoredProcedure
        ' With CommandType.StoredProcedure the parameters are matched to the procedure by name, so
        ' each name here must match one the procedure declares, whatever the order.
        CMD.Parameters.AddWithValue("@mvarParentRoot", mvarParentRoot)
        CMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        CMD.Parameters.AddWithValue("@mvarSo", mvarSo)
        CMD.Parameters.AddWithValue("@mvarSoTien", mvarSoTien)
        CMD.Parameters.AddWithValue("@mvarPTThanhToan", mvarPTThanhToan)
        CMD.Parameters.AddWithValue("@mvarDVTienTe", mvarDVTienTe)
        ' Only the user's ID is stored; ShowObject later matches the user by UserName.
        CMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        CMD.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        CMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' The enum is sent as its underlying Integer, 0 or 1.
        CMD.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        CMD.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        CMD.Parameters.AddWithValue("@mvarIsContinue", mvarIsContinue)
        CMD.Parameters.AddWithValue("@mvarGroupMe", mvarGroupMe)
        CMD.Parameters.AddWithValue("@mvarFolio", mvarFolio)
        CMD.Parameters.AddWithValue("@mvarGuestName", mvarGuestName)
        CMD.Parameters.AddWithValue("@mvarCompany", mvarCompany)
        CMD.Parameters.AddWithValue("@mvarAddress", mvarAddress)
        CMD.Parameters.AddWithValue("@mvarVATCode", mvarVATCode)
        CMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        Try
            CMD.ExecuteNonQuery()
            ' Read only after an insert. Once the ID is nonzero, a second Save on the same object
            ' updates that row instead of inserting another one.
            If mvarID = 0 Then mvarID = CInt(CMD.Parameters("@mvarID").Value)
            Return True
        Catch ex As Exception
            ' If the call throws, mvarID keeps its old value, so retrying with an ID of 0 tries
            ' the insert again.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
