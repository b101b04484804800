' Holds one payment record of a group folio and moves it between SQL Server or Access stored
' procedures, a payment dialog, list views and folio postings. Each load runs a stored procedure
' and passes its reader to a GetObject overload. GetObject fills the fields by column position,
' then reloads the lookup objects for payment method, card issuer, currency and user. Save chooses
' insert or update by whether ID is 0, and after an insert it stores the new key. Cast and
' UpadateFolioFB turn the payment into a credit BFOFolio line that points back to this record
' through ParentRoot, so ID must already be set when they run. Most methods catch errors, show
' them in a message box, and return False, 0 or Nothing instead of throwing.
Imports BLData60
Imports IxdaLio
Imports BSHotelSercurity.BSHSubFunctions
Public Class BFOPayment
    Inherits BNHBaseDataClass

#Region " Class counter for Debug "
    ''' <summary>
    ''' Shared by all instances. Each constructor adds one, so it counts the instances built so far
    ''' in the process, not the ones still alive.
    ''' </summary>
    Private Shared mintCount As Integer ' for counting the number of class in system
    ''' <summary>
    ''' Creation number of this instance, taken from mintCount when it is constructed.
    ''' </summary>
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
#End Region
    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' Lookup for the payment method. Its ID is what gets stored in the row; its Ten feeds list
    ''' displays, PaymentFullName and the folio description, and its ID also picks the account code
    ''' in GhiMaTK.
    ''' </summary>
    Private mvarPaymentBy As New BLIndex("DMUC_CHPaymentMethod")
    Private mvarSoTien As Double
    Private mvarFlagType As Integer
    Private mvarStatus As Integer
    Private mvarCCMadeBy As New BLIndex("DMUC_CHCreditCardMadeBy") 'Ma tai khoan the tin dung
    ''' <summary>
    ''' Currency lookup. A positive ID here wins over the card issuer in GetChildCode, and for cash
    ''' payments it selects the account code.
    ''' </summary>
    Private mvarDonViTienTe As New BLIndex("DMUC_CHDonViTienTe")
    Private mvarExchangeRate As Double
    ''' <summary>
    ''' Stays 1/1/1900 until set or loaded. Cast copies it to the folio line's NgayThang.
    ''' </summary>
    Private mvarNgayThang As Date = #1/1/1900#
    Private mvarSoPhong As String = ""
    ''' <summary>
    ''' Replaced on every save, by the server date for SQL Server and by the local clock for Access,
    ''' so a value set before Save is not kept.
    ''' </summary>
    Private mvarTGTN As Date
    Private mvarCapDo As Integer
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    Private mvarLocation As Integer
    Private mvarParentRoot As Integer
    ''' <summary>
    ''' No load or save shown here reads or writes this. Show takes a separate BLIndex parameter
    ''' with the same name.
    ''' </summary>
    Private mvarTienTeNgamDinh As Integer
    Public Property TienTeNgamDinh() As Integer
        Get
            TienTeNgamDinh = mvarTienTeNgamDinh
        End Get
        Set(ByVal Value As Integer)
            mvarTienTeNgamDinh = Value
        End Set
    End Property

    ''' <summary>
    ''' Together with Location, this is the key for LoadByParentRootAndLocation and for the shared
    ''' delete and ID lookup by ParentRoot and location.
    ''' </summary>
    Public Property ParentRoot() As Integer
        Get
            ParentRoot = mvarParentRoot
        End Get
        Set(ByVal Value As Integer)
            mvarParentRoot = Value
        End Set
    End Property
    ''' <summary>
    ''' Key used with Parent or ParentRoot by the by-location loads, and stored with the row on
    ''' save.
    ''' </summary>
    Public Property Location() As Integer
        Get
            Location = mvarLocation
        End Get
        Set(ByVal Value As Integer)
            mvarLocation = Value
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

    Public Property SoPhong() As String
        Get
            SoPhong = mvarSoPhong
        End Get
        Set(ByVal Value As String)
            mvarSoPhong = Value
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

    Public Property DonViTienTe() As BLIndex
        Get
            DonViTienTe = mvarDonViTienTe
        End Get
        Set(ByVal Value As BLIndex)
            mvarDonViTienTe = Value
        End Set
    End Property


    Public Property ExchangeRate() As Double
        Get
            ExchangeRate = mvarExchangeRate
        End Get
        Set(ByVal Value As Double)
            mvarExchangeRate = Value
        End Set
    End Property


    ''' <summary>
    ''' Setting ID picks the row that Load reads. It also decides whether Save inserts (0) or
    ''' updates (any other value).
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    ''' <summary>
    ''' Key used by LoadByParentAndLocation and DeleteByParent. UpdateParent writes it back alone.
    ''' </summary>
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property PaymentBy() As BLIndex
        Get
            PaymentBy = mvarPaymentBy
        End Get
        Set(ByVal Value As BLIndex)
            mvarPaymentBy = Value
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
    Public Property FlagType() As Integer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property
    Public Property CCMadeBy() As BLIndex
        Get
            CCMadeBy = mvarCCMadeBy
        End Get
        Set(ByVal Value As BLIndex)
            mvarCCMadeBy = Value
        End Set
    End Property
    ''' <summary>
    ''' Values sent by the shared UpdateStatus: 0 marks an active payment and 1 a cancelled one.
    ''' </summary>
    Public Enum TypeStatus As Integer
        Active = 0
        Cancel = 1
    End Enum
    ''' <summary>
    ''' Opens the payment form modally on this object, with the given lookup collections as its
    ''' choices. Returns True only when the form closes with OK. Through the ByRef parameters it
    ''' also returns the form's local-currency amount rounded to 2 places and its trimmed card
    ''' number.
    ''' </summary>
    Public Overridable Function Show(ByRef mColPaymentMethod As BLColIndex, ByRef mColCCMadeBy As BLColIndex, ByRef mColDonViTienTe As BLColIndex _
                            , Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing _
                            , Optional ByRef TienTeNgamDinh As BLIndex = Nothing, Optional ByRef dGiaTriLocal As Double = 0.0, Optional ByRef sCCNumber As String = "") As Boolean
        Dim frmpayment As New frmPayment
        Try
            With frmpayment
                ' A blank or whitespace-only caption leaves the form's own title in place.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' The form is given this object itself, not a copy, so whatever it edits lands
                ' directly in these fields.
                .mObject = Me
                If IsNothing(mObjLogin) = False Then .UserLogin = mObjLogin
                .ColCCMadeBy = mColCCMadeBy
                .ColPaymentMethod = mColPaymentMethod
                .ColDonViTienTe = mColDonViTienTe
                ' Inside Show, this name means the optional BLIndex parameter, not the Integer
                ' property of the same name, so the property is never touched here.
                If IsNothing(TienTeNgamDinh) = False Then .TienTeNgamDinh = TienTeNgamDinh
                If IsNothing(mObjLogin) = False Then .UserLogin = mObjLogin
                ' These three calls must come before ShowDialog, which blocks until the user
                ' closes the form; anything set after it would not be seen by the user.
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                ' On Cancel or any other result, Show stays at its default of False.
                If .DialogResult = DialogResult.OK Then
                    Show = True
                End If
                ' Runs whatever the dialog result was. If the local-currency text is not a number,
                ' CDbl throws, and both outputs keep their earlier values because the card-number
                ' line is skipped too. Example: "1234.567" yields 1234.57.
                Try
                    dGiaTriLocal = System.Math.Round(CDbl(.txtLocalCurrency.Text), 2)
                    sCCNumber = .txtCCNumber.Text.Trim
                Catch ex As Exception
                    'Do nothing
                End Try
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here, after its text boxes have been read.
                .Dispose()
            End With
            frmpayment = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''' <summary>
    ''' Access counterpart of the SQL reader. It maps columns 0 to 15 to the fields in the order the
    ''' _Load procedure must return them, and it reads at most one row, so with no row the fields
    ''' keep their current values. IsAccess is not read. Only the payment-method and card-issuer
    ''' lookups are reloaded; the currency and user keep just their IDs.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, which does no harm here: GetValue on a null column
                ' returns DBNull instead of throwing, and only the chosen value is assigned.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarPaymentBy.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarSoTien = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarFlagType = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarStatus = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarCCMadeBy.ID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarExchangeRate = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarNgayThang = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarDonViTienTe.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarSoPhong = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarCapDo = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarLocation = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarParentRoot = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
            End If
            ' The reader is closed whether or not a row was found, so the caller must not use it
            ' again.
            myReader.Close()
            ' Each lookup needs the Access connection before Load(True), which loads it through
            ' that connection.
            mvarPaymentBy.ACCWork = ACCWork
            mvarPaymentBy.DataIOMethod = DataIOMethod
            mvarPaymentBy.Load(True)

            mvarCCMadeBy.ACCWork = ACCWork
            mvarCCMadeBy.DataIOMethod = DataIOMethod
            mvarCCMadeBy.Load(True)

            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Creates the folio line for this payment only the first time. It looks for a folio with
    ''' ParentRoot equal to this ID and FlagParent PaymentGroup. If that lookup leaves ID 0, it
    ''' builds a new line with Cast, dates it and saves it; otherwise it rewrites the existing
    ''' line's amount and description through a shared update. When this payment's ID is 0, nothing
    ''' happens, mObjFolioReturn is left alone, and the result is still True.
    ''' </summary>
    Public Function UpadateFolioFB(ByRef mObjFolioReturn As BFOFolio, ByRef nLocation As Integer) As Boolean
        Try
            If mvarID > 0 Then
                Dim mObjFolio As New BFOFolio
                mObjFolio.DBWork = DBWork
                mObjFolio.ParentRoot = mvarID
                mObjFolio.FlagParent = TypeFlagParent.PaymentGroup
                mObjFolio.LoadByParentRootAndFlagParent()
                If mObjFolio.ID = 0 Then
                    'Chi chuyen 1 lan
                    mObjFolio = New BFOFolio
                    mObjFolio.DBWork = DBWork
                    ' Cast is called with parent 0 and no local amount or card number, so the
                    ' description is just PaymentFullName.
                    Cast(mObjFolio, 0)
                    ' Both dates come from the server. DateCreate is then overwritten with
                    ' NgayThang so the two match, and this also replaces the payment date that
                    ' Cast copied in.
                    GetServeDate(mObjFolio.DateCreate, DBWork)
                    mObjFolio.NguoiDung = mvarNguoiDung
                    GetServeDate(mObjFolio.NgayThang, DBWork)
                    mObjFolio.DateCreate = mObjFolio.NgayThang
                    mObjFolio.Location = nLocation
                    mObjFolio.Parent = 0
                    mObjFolio.Save()
                Else
                    ' The existing line is changed by a shared call, so the mObjFolio handed back
                    ' below still holds the values loaded before this update.
                    BFOFolio.UpdateMaThanhTien1DienGiaiByParentRootAndFlagParentAndLocation(DBWork, "", mvarSoTien, PaymentFullName, mvarID, TypeFlagParent.PaymentGroup, nLocation, mvarNguoiDung.ID)
                End If
                mObjFolioReturn = mObjFolio
            End If
            UpadateFolioFB = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as the other overload, with two differences. A new line is built by the correction
    ''' Cast, which sets Status to Correction and puts the unrounded amount in ThanhTien. An
    ''' existing line is rewritten through the ThanhTien variant of the shared update. bIsHouseCheck
    ''' is not read.
    ''' </summary>
    Public Function UpadateFolioFB(ByRef mObjFolioReturn As BFOFolio, ByVal bIsHouseCheck As Boolean, ByVal nLocation As Integer) As Boolean
        Try
            If mvarID > 0 Then
                Dim mObjFolio As New BFOFolio
                mObjFolio.DBWork = DBWork
                mObjFolio.ParentRoot = mvarID
                mObjFolio.FlagParent = TypeFlagParent.PaymentGroup
                mObjFolio.LoadByParentRootAndFlagParent()
                If mObjFolio.ID = 0 Then
                    'Chi chuyen 1 lan
                    mObjFolio = New BFOFolio
                    mObjFolio.DBWork = DBWork
                    Cast(mObjFolio, 0, True)
                    GetServeDate(mObjFolio.DateCreate, DBWork)
                    mObjFolio.NguoiDung = mvarNguoiDung
                    GetServeDate(mObjFolio.NgayThang, DBWork)
                    mObjFolio.DateCreate = mObjFolio.NgayThang
                    mObjFolio.Location = nLocation
                    mObjFolio.Parent = 0
                    mObjFolio.Save()
                Else
                    BFOFolio.UpdateMaThanhTienDienGiaiByParentRootAndFlagParentAndLocation(DBWork, "", mvarSoTien, PaymentFullName, mvarID, TypeFlagParent.PaymentGroup, nLocation, mvarNguoiDung.ID)
                End If
                mObjFolioReturn = mObjFolio
            End If
            UpadateFolioFB = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same column mapping and single-row read as the Access overload. Here all four lookups
    ''' (payment method, card issuer, currency, user) are reloaded through the SQL connection, each
    ''' given DBWork and DataIOMethod before its Load.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarPaymentBy.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarSoTien = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarFlagType = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarStatus = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarCCMadeBy.ID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarExchangeRate = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarNgayThang = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarDonViTienTe.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarSoPhong = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarCapDo = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarLocation = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarParentRoot = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
            End If
            ' The reader is closed before the lookups load. An SqlConnection without multiple
            ' active result sets allows only one open reader at a time, and the lookups are given
            ' the same DBWork connection.
            myReader.Close()
            mvarPaymentBy.DBWork = DBWork
            mvarPaymentBy.DataIOMethod = DataIOMethod
            mvarPaymentBy.Load()

            mvarCCMadeBy.DBWork = DBWork
            mvarCCMadeBy.DataIOMethod = DataIOMethod
            mvarCCMadeBy.Load()

            mvarDonViTienTe.DBWork = DBWork
            mvarDonViTienTe.DataIOMethod = DataIOMethod
            mvarDonViTienTe.Load()

            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()

            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reads the row whose key is the current ID through TableName + "_Load", so ID must be set and
    ''' DBWork open beforehand.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim CMD As New SqlClient.SqlCommand


        Try
            Dim SQLString As String
            SQLString = TableName + "_Load"
            CMD.CommandText = SQLString
            CMD.Connection = DBWork
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarID", mvarID))
            CMD.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlClient.SqlDataReader

            myReader = CMD.ExecuteReader

            ' GetObject returns True even when no row matched, and so does Load.
            ' Callers should test ID.
            If Not GetObject(myReader) Then Return False

            myReader = Nothing

            CMD = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Finds the payment by Parent and Location. Only the first returned row is used, so any
    ''' further matches are ignored.
    ''' </summary>
    Public Function LoadByParentAndLocation() As Boolean
        Dim CMD As New SqlClient.SqlCommand


        Try
            Dim SQLString As String
            SQLString = "DATA_FOGroupFolioPayment_Load_ByParentAndLocation"
            CMD.CommandText = SQLString
            CMD.Connection = DBWork
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarParent", mvarParent))
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarLocation", mvarLocation))
            CMD.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlClient.SqlDataReader

            myReader = CMD.ExecuteReader

            If Not GetObject(myReader) Then Return False

            myReader = Nothing

            CMD = Nothing
            LoadByParentAndLocation = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Finds the payment by ParentRoot and Location; as with the other keyed loads, only the first
    ''' returned row is used.
    ''' </summary>
    Public Function LoadByParentRootAndLocation() As Boolean
        Dim CMD As New SqlClient.SqlCommand


        Try
            Dim SQLString As String
            SQLString = "DATA_FOGroupFolioPayment_Load_ByParentRootAndLocation"
            CMD.CommandText = SQLString
            CMD.Connection = DBWork
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarParentRoot", mvarParentRoot))
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarLocation", mvarLocation))
            CMD.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlClient.SqlDataReader

            myReader = CMD.ExecuteReader

            If Not GetObject(myReader) Then Return False

            myReader = Nothing

            CMD = Nothing
            LoadByParentRootAndLocation = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Access version of Load. The IsAccess argument only selects this overload.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim CMD As New OleDb.OleDbCommand

        Try
            Dim SQLString As String
            SQLString = TableName + "_Load"
            CMD.CommandText = SQLString
            CMD.Connection = ACCWork
            ' OleDb binds stored-procedure parameters by position, not by name, so this single
            ' parameter becomes the procedure's first argument.
            CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarID", mvarID))
            CMD.CommandType = CommandType.StoredProcedure

            Dim myReader As OleDb.OleDbDataReader

            myReader = CMD.ExecuteReader

            If Not GetObject(myReader, True) Then Return False

            myReader = Nothing

            CMD = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' With ID 0 it runs TableName + "_Insert" and reads the new key from an output parameter;
    ''' otherwise it runs "_Update" with the existing ID. All other fields are sent the same way in
    ''' both cases.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim CMD As New SqlClient.SqlCommand
        If mvarID = 0 Then
            CMD.CommandText = TableName + "_Insert"
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarID", mvarID))
            CMD.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarID", mvarID))
            CMD.CommandText = TableName + "_Update"
        End If
        CMD.Connection = DBWork
        CMD.CommandType = CommandType.StoredProcedure
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarParent", mvarParent))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarPaymentBy", mvarPaymentBy.ID))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarSoTien", mvarSoTien))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarFlagType", mvarFlagType))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarStatus", mvarStatus))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarCCMadeBy", mvarCCMadeBy.ID))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarExchangeRate", mvarExchangeRate))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarNgayThang", mvarNgayThang))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarDonViTienTe", mvarDonViTienTe.ID))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarSoPhong", mvarSoPhong))
        ' TGTN is read from the server on every save, so the time stored is the server's, not the
        ' client's.
        GetServeDate(mvarTGTN, DBWork)
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarTGTN", mvarTGTN))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarNguoiDung", mvarNguoiDung.ID))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarCapDo", mvarCapDo))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarLocation", mvarLocation))
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarParentRoot", mvarParentRoot))
        Try
            CMD.ExecuteNonQuery()
            ' Only after an insert: the output parameter holds the new key. For example, ID goes
            ' from 0 to 57, so a second Save on the same object runs _Update.
            If (mvarID = 0) Then mvarID = CInt(CMD.Parameters("@mvarID").Value)
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If an insert fails, ID stays 0, so calling Save again attempts another insert.
            Save = False
        End Try
        CMD = Nothing
        Return Save
    End Function
    ''' <summary>
    ''' Access save. An insert adds no ID parameter, so the positional list starts with Parent; an
    ''' update puts ID first. The _Insert and _Update procedures must expect these two shapes in
    ''' exactly this order.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim CMD As New OleDb.OleDbCommand
        If mvarID = 0 Then
            CMD.CommandText = TableName + "_Insert"

        Else
            CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarID", mvarID))
            CMD.CommandText = TableName + "_Update"
        End If
        CMD.Connection = ACCWork
        CMD.CommandType = CommandType.StoredProcedure
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarParent", mvarParent))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarPaymentBy", mvarPaymentBy.ID))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarSoTien", mvarSoTien))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarFlagType", mvarFlagType))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarStatus", mvarStatus))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarCCMadeBy", mvarCCMadeBy.ID))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarExchangeRate", mvarExchangeRate))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarNgayThang", mvarNgayThang))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarDonViTienTe", mvarDonViTienTe.ID))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarSoPhong", mvarSoPhong))
        ' Uses the local machine's clock, whereas the SQL save asks the server.
        mvarTGTN = Now()
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarTGTN", mvarTGTN))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarNguoiDung", mvarNguoiDung.ID))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarCapDo", mvarCapDo))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarLocation", mvarLocation))
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarParentRoot", mvarParentRoot))
        Try
            CMD.ExecuteNonQuery()

            If (mvarID = 0) Then ' them moi, can lay khoa chinh 
                Dim CMDID As New System.Data.OleDb.OleDbCommand
                CMDID.Connection = ACCWork
                ' @@IDENTITY returns the last identity value generated on this connection, so it
                ' is read on the same ACCWork connection right after the insert.
                CMDID.CommandText = "SELECT @@IDENTITY "

                Try
                    mvarID = CMDID.ExecuteScalar()
                    CMDID = Nothing
                Catch ex As Exception
                    CMDID = Nothing
                    ' If the key cannot be read here, mvarID stays 0 and Save returns False.
                    MessageBox.Show(ex.Message.ToString + "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Save returns False here even though the row was already inserted.
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        CMD = Nothing
        Return Save
    End Function

    ''' <summary>
    ''' Counts the instance and points all TableName-based procedures at the default payment table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount ' for debuge tracking
        TableName = "DATA_FOGroupFolioPayment"
    End Sub
    ''' <summary>
    ''' The given table name replaces the default, so _Load, _Insert, _Update, _Delete and
    ''' _Delete_ByParent target that table's procedures. The by-location loads, UpdateParent and the
    ''' shared methods still call fixed DATA_FOGroupFolioPayment procedures.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount ' for debuge tracking
        TableName = "DATA_FOGroupFolioPayment"
        TableName = Table
    End Sub
    ''' <summary>
    ''' Fills a list row whose layout is chosen by the list's column count, 1 to 5 (or more). With no
    ''' columns only Tag is set. Passing a ListView appends a new row. Passing a ListViewItem refills
    ''' that row.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim myLv As ListView
        Try
            Dim LvItem As ListViewItem


            If TypeOf Lv Is ListView Then
                myLv = CType(Lv, ListView)
                ' A new row gets one extra sub-item per column beyond its own text. A five-column
                ' list therefore yields six sub-item slots, so every index used below exists.
                LvItem = myLv.Items.Add("")
                Dim i As Integer
                For i = 1 To myLv.Columns.Count
                    LvItem.SubItems.Add("")
                Next

            Else
                ' A passed row must belong to a ListView, because the layout is chosen from that
                ' list's column count.
                LvItem = CType(Lv, ListViewItem)
                myLv = LvItem.ListView
            End If

            With LvItem
                .Tag = Me
                ' In the five-or-more layout, SoTien 1500 shows as "1,500.00". Because the format
                ' has no required digit before the point, 0.5 shows as ".50" and 0 as ".00".
                Select Case myLv.Columns.Count
                    Case 1 : .Text = mvarPaymentBy.Ten
                    Case 2
                        .Text = mvarPaymentBy.Ten
                        .SubItems(1).Text = CStr(mvarSoTien)
                    Case 3 : .Text = mvarPaymentBy.Ten
                        .SubItems(1).Text = CStr(mvarSoTien)
                        .SubItems(2).Text = mvarCCMadeBy.Ten
                    Case 4 : .Text = mvarPaymentBy.Ten
                        .SubItems(1).Text = CStr(mvarSoTien)
                        .SubItems(2).Text = CStr(mvarExchangeRate)
                        .SubItems(3).Text = mvarCCMadeBy.Ten
                    Case Is >= 5
                        .Text = CStr(mvarNgayThang)
                        .SubItems(1).Text = mvarSoPhong
                        .SubItems(2).Text = PaymentFullName
                        .SubItems(3).Text = mvarSoTien.ToString("###,###,###,###.00")
                        .SubItems(4).Text = mvarNguoiDung.UserName
                End Select
            End With
            LvItem = Nothing
            myLv = Nothing

            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same layouts as the overload above, but it refills the existing row at index nPos instead of
    ''' adding one. That row must already have enough sub-items. An out-of-range index is caught and
    ''' shown, and False is returned.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim myLv As ListView
        Try
            Dim LvItem As ListViewItem


            If TypeOf Lv Is ListView Then
                myLv = CType(Lv, ListView)
                LvItem = myLv.Items(nPos)
            Else
                LvItem = CType(Lv, ListViewItem)
                myLv = LvItem.ListView
            End If

            With LvItem
                .Tag = Me
                Select Case myLv.Columns.Count
                    Case 1 : .Text = mvarPaymentBy.Ten
                    Case 2
                        .Text = mvarPaymentBy.Ten
                        .SubItems(1).Text = CStr(mvarSoTien)
                    Case 3 : .Text = mvarPaymentBy.Ten
                        .SubItems(1).Text = CStr(mvarSoTien)
                        .SubItems(2).Text = mvarCCMadeBy.Ten
                    Case 4 : .Text = mvarPaymentBy.Ten
                        .SubItems(1).Text = CStr(mvarSoTien)
                        .SubItems(2).Text = CStr(mvarExchangeRate)
                        .SubItems(3).Text = mvarCCMadeBy.Ten
                    Case Is >= 5
                        .Text = CStr(mvarNgayThang)
                        .SubItems(1).Text = mvarSoPhong
                        .SubItems(2).Text = PaymentFullName
                        .SubItems(3).Text = mvarSoTien.ToString("###,###,###,###.00")
                        .SubItems(4).Text = mvarNguoiDung.UserName
                End Select
            End With
            LvItem = Nothing
            myLv = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy, so the copy shares the same BLIndex and user objects
    ''' as the original; changing Copy.PaymentBy.ID also changes the original's. ID is reset to 0 so
    ''' that a later Save inserts a new row rather than overwriting the source row.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOPayment
        Try
            Copy = New BFOPayment
            Copy = CType(Me.MemberwiseClone(), BFOPayment)
            ' The New call above has already raised mintCount, so the clone takes that discarded
            ' instance's number.
            Copy.mvarCountMe = mintCount
            Copy.ID = 0
            ' The Save result is not checked. If saving fails, the error is shown and the copy is
            ' still returned with ID 0.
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
    ''' <summary>
    ''' An unsaved object (ID 0) counts as deleted, and no database call is made. If the procedure
    ''' fails, the result stays at its default of False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim CMD As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        CMD = New SqlClient.SqlCommand
        CMD.CommandText = TableName + "_Delete"
        CMD.Connection = DBWork
        CMD.CommandType = CommandType.StoredProcedure
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarID", mvarID))

        Try
            CMD.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo GiaiPhong
        End Try
GiaiPhong:
        CMD = Nothing
        Return Delete
    End Function
    ''' <summary>
    ''' Access version of Delete, with the same ID-0 shortcut and False on failure.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim CMD As New System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        CMD = New System.Data.OleDb.OleDbCommand
        CMD.CommandText = TableName + "_Delete"
        CMD.Connection = ACCWork
        CMD.CommandType = CommandType.StoredProcedure
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarID", mvarID))

        Try
            CMD.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
            GoTo GiaiPhong
        End Try
GiaiPhong:
        CMD = Nothing
        Return Delete
    End Function
    ''' <summary>
    ''' Removes every row whose Parent equals this object's Parent, not only this row. The call is
    ''' skipped, and True returned, when this object's own ID is 0.
    ''' </summary>
    Public Overloads Function DeleteByParent() As Boolean
        Dim CMD As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        CMD = New SqlClient.SqlCommand
        CMD.CommandText = TableName + "_Delete_ByParent"
        CMD.Connection = DBWork
        CMD.CommandType = CommandType.StoredProcedure
        CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarParent", mvarParent))

        Try
            CMD.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo GiaiPhong
        End Try
GiaiPhong:
        CMD = Nothing
        Return DeleteByParent
    End Function
    ''' <summary>
    ''' Access version of DeleteByParent, with the same skip when ID is 0.
    ''' </summary>
    Public Overloads Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim CMD As New System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        CMD = New System.Data.OleDb.OleDbCommand
        CMD.CommandText = TableName + "_Delete_ByParent"
        CMD.Connection = ACCWork
        CMD.CommandType = CommandType.StoredProcedure
        CMD.Parameters.Add(New OleDb.OleDbParameter("@mvarParent", mvarParent))

        Try
            CMD.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
            GoTo GiaiPhong
        End Try
GiaiPhong:
        CMD = Nothing
        Return DeleteByParent
    End Function
    ''' <summary>
    ''' Builds the label used in lists and folio descriptions. Cash appends the currency name and
    ''' credit card appends the issuer name, both trimmed. For example, method "A " with currency
    ''' "B" gives "A - B". Any other method gives its trimmed name alone.
    ''' </summary>
    Public ReadOnly Property PaymentFullName() As String
        Get
            With mvarPaymentBy
                Select Case .ID
                    Case mConts.mIDCash
                        PaymentFullName = mvarPaymentBy.Ten.Trim & " - " & mvarDonViTienTe.Ten.Trim
                    Case mConts.mIDCreditCard
                        PaymentFullName = mvarPaymentBy.Ten.Trim & " - " & mvarCCMadeBy.Ten.Trim
                    Case Else
                        PaymentFullName = mvarPaymentBy.Ten.Trim
                End Select
            End With
        End Get
    End Property
    ''' <summary>
    ''' The currency is checked before the card issuer. DonViTienTe.ID 2 with CCMadeBy.ID 5 gives
    ''' "2"; both IDs at 0 gives "". The result is empty or digits only, so the Integer conversion
    ''' in Cast succeeds.
    ''' </summary>
    Public ReadOnly Property GetChildCode() As String
        Get
            Select Case True
                Case mvarDonViTienTe.ID > 0
                    GetChildCode = mvarDonViTienTe.ID.ToString
                Case mvarCCMadeBy.ID > 0
                    GetChildCode = mvarCCMadeBy.ID.ToString
                Case Else
                    GetChildCode = ""
            End Select
            GetChildCode = GetChildCode.Trim
        End Get
    End Property

    ''' <summary>
    ''' Fills a credit folio line from this payment, creating the line when mObj is Nothing.
    ''' ParentRoot takes this ID, which is what UpadateFolioFB searches on later, and Parent takes
    ''' mObjParentID. The payment-method ID goes in SoLuong, the account code comes from GhiMaTK,
    ''' and IDChild comes from GetChildCode.
    ''' </summary>
    Public Overridable Function Cast(ByRef mObj As BFOFolio, ByRef mObjParentID As Integer, Optional ByVal dLocal As Double = 0.0 _
                            , Optional ByVal sCCNumber As String = "") As Boolean
        'Cho nay se chuyen voi chiu tra ve 
        Try
            If mObj Is Nothing Then
                mObj = New BFOFolio
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
            End If
            mObj.FlagParent = TypeFlagParent.PaymentGroup
            mObj.ParentRoot = mvarID
            mObj.Parent = mObjParentID
            ' A nonzero local amount takes priority over the card number. For example, dLocal
            ' 1234.5 gives the name followed by "(1,234.50)". With dLocal 0 and card number " 123
            ' " it gives the name followed by "(No: 123)". With neither, the description is the
            ' name alone.
            If dLocal <> 0.0 Then
                mObj.DienGiai = PaymentFullName & "(" & dLocal.ToString("###,###,###,###.00") & ")"
            Else
                If sCCNumber.Trim <> "" Then
                    mObj.DienGiai = PaymentFullName & "(No: " & sCCNumber.Trim & ")"
                Else
                    mObj.DienGiai = PaymentFullName
                End If
            End If

            mObj.NgayThang = mvarNgayThang
            mObj.SoLuong = mvarPaymentBy.ID
            mObj.Status = mObj.Status
            mObj.Tag = TypeTagDetailsObject.Payment
            mObj.FlagType = TypeFlagTypePost.CR
            ' Math.Round uses banker's rounding by default, so 10.125 becomes 10.12, not 10.13.
            mObj.ThanhTien1 = System.Math.Round(mvarSoTien, 2)
            GhiMaTK(mObj)
            ' IDChild is only set when a currency or issuer ID is present; otherwise the folio
            ' keeps whatever IDChild it already had.
            If GetChildCode.Trim <> "" Then
                mObj.IDChild = CType(GetChildCode, Integer)
            End If
            Cast = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sets MaTK from the payment method, and for cash and credit card also from the currency or
    ''' card issuer. Combinations not listed, such as cash in currency 3, leave MaTK unchanged.
    ''' Example: credit card with CCMadeBy.ID 4 gives "90006". It returns True unless an exception
    ''' occurs.
    ''' </summary>
    Private Function GhiMaTK(ByRef mObj As BFOFolio) As Boolean
        Try
            Select Case mvarPaymentBy.ID
                Case mConts.mIDCash
                    Select Case mvarDonViTienTe.ID
                        Case 2 : mObj.MaTK = "90002"
                        Case 1 : mObj.MaTK = "90001"
                    End Select
                Case 3
                    mObj.MaTK = "90008"
                Case mConts.mIDCreditCard
                    Select Case mvarCCMadeBy.ID
                        Case 3 : mObj.MaTK = "90005"
                        Case 4 : mObj.MaTK = "90006"
                        Case 5 : mObj.MaTK = "90007"
                        Case 2 : mObj.MaTK = "90004"
                        Case 1 : mObj.MaTK = "90003"
                        Case 9 : mObj.MaTK = "90012"
                    End Select
                Case 6
                    mObj.MaTK = "90010"
                Case 4
                    mObj.MaTK = "90009"
                Case 5
                    mObj.MaTK = "90011"
            End Select
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Correction version of Cast. The description is always PaymentFullName, the unrounded amount
    ''' goes into ThanhTien instead of ThanhTien1, and Status is forced to Correction. bIsCorrection
    ''' only selects this overload.
    ''' </summary>
    Public Overridable Function Cast(ByRef mObj As BFOFolio, ByRef mObjParentID As Integer, ByVal bIsCorrection As Boolean) As Boolean
        'Cho nay se chuyen voi chiu tra ve 
        Try
            If mObj Is Nothing Then
                mObj = New BFOFolio
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
            End If
            mObj.FlagParent = TypeFlagParent.PaymentGroup
            mObj.ParentRoot = mvarID
            mObj.Parent = mObjParentID
            mObj.DienGiai = PaymentFullName
            mObj.NgayThang = mvarNgayThang
            mObj.ThanhTien = mvarSoTien
            mObj.SoLuong = mvarPaymentBy.ID
            mObj.Status = BHMDefineTypeObject.TypeStatus.Correction
            mObj.Tag = TypeTagDetailsObject.Payment
            mObj.FlagType = TypeFlagTypePost.CR

            GhiMaTK(mObj)
            If GetChildCode.Trim <> "" Then
                mObj.IDChild = CType(GetChildCode, Integer)
            End If
            Cast = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Writes only Parent for this row's ID, so a saved payment can be moved to another parent
    ''' without resending its other fields. Returns False on failure.
    ''' </summary>
    Public Function UpdateParent() As Boolean
        Dim CMD As New SqlClient.SqlCommand
        Try
            CMD.Connection = DBWork
            CMD.CommandText = "DATA_FOGroupFolioPayment_UpdateParent"
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarID", mvarID))
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarParent", mvarParent))
            CMD.CommandType = CommandType.StoredProcedure
            CMD.ExecuteNonQuery()
            UpdateParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo GiaiPhong
        End Try
GiaiPhong:
        CMD = Nothing
        Return UpdateParent

    End Function
    ''' <summary>
    ''' Changes a row's status by ID without loading it. When nIDNguoiDung is omitted, its Nothing
    ''' default is 0 for an Integer, so 0 is sent as the user. The caller supplies the connection,
    ''' which must already be open.
    ''' </summary>
    Public Shared Function UpdateStatus(ByRef DBW As SqlClient.SqlConnection, ByVal nID As Integer, ByVal nStatus As TypeStatus, Optional ByVal nIDNguoiDung As Integer = Nothing) As Boolean
        Try
            Dim CMD As New SqlClient.SqlCommand
            CMD.Connection = DBW
            CMD.CommandText = "DATA_FOGroupFolioPayment_UpdateStatus"
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarID", nID))
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarStatus", nStatus))
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarNguoiDung", nIDNguoiDung))
            CMD.CommandType = CommandType.StoredProcedure
            CMD.ExecuteNonQuery()
            UpdateStatus = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Status Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo GiaiPhong
        End Try
GiaiPhong:
    End Function
    ''' <summary>
    ''' Removes every payment row that matches both ParentRoot and Location. It returns False if the
    ''' procedure fails.
    ''' </summary>
    Public Shared Function DeleteByParentRootAndLocation(ByRef DBW As SqlClient.SqlConnection, ByVal nParentRoot As Integer, ByVal nLocation As Integer) As Boolean
        Try
            Dim CMD As New SqlClient.SqlCommand
            CMD.Connection = DBW
            CMD.CommandText = "DATA_FOGroupFolioPayment_Delete_ByParentRootAndLocation"
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarParentRoot", nParentRoot))
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarLocation", nLocation))
            CMD.CommandType = CommandType.StoredProcedure
            CMD.ExecuteNonQuery()
            DeleteByParentRootAndLocation = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Status Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo GiaiPhong
        End Try
GiaiPhong:
    End Function
    ''' <summary>
    ''' Deletes one row by ID through its own procedure. Unlike the instance Delete, it has no
    ''' shortcut for ID 0.
    ''' </summary>
    Public Shared Function DeleteByID(ByRef DBW As SqlClient.SqlConnection, ByVal nID As Integer) As Boolean
        Try
            Dim CMD As New SqlClient.SqlCommand
            CMD.Connection = DBW
            CMD.CommandText = "DATA_FOGroupFolioPayment_Delete_ByID"
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarID", nID))
            CMD.CommandType = CommandType.StoredProcedure
            CMD.ExecuteNonQuery()
            DeleteByID = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Status Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo GiaiPhong
        End Try
GiaiPhong:
    End Function
    ''' <summary>
    ''' Returns 0 when no row matches: ExecuteScalar gives Nothing, which is not DBNull, and
    ''' CInt(Nothing) is 0. A NULL result also gives 0, and so does an error, because the function
    ''' then returns Integer's default.
    ''' </summary>
    Public Shared Function GetIDByParentRootAndLocation(ByRef DBW As SqlClient.SqlConnection, ByVal nParentRoot As Integer, ByVal nLocation As Integer) As Integer
        Try
            Dim CMD As New SqlClient.SqlCommand
            CMD.Connection = DBW
            CMD.CommandText = "DATA_FOGroupFolioPayment_GetID_ByParentRootAndLocation"
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarParentRoot", nParentRoot))
            CMD.Parameters.Add(New SqlClient.SqlParameter("@mvarLocation", nLocation))
            CMD.CommandType = CommandType.StoredProcedure
            Dim nID As Object = CMD.ExecuteScalar()
            If Not IsDBNull(nID) Then
                Return CInt(nID)
            Else
                Return 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Status Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
