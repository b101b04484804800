' Maps one row of an extra-charge detail table to an object and moves it to and from a database
' through stored procedures whose names are TableName plus _Load, _Insert, _Update, _Delete or
' _Delete_ByParent. Each operation has a SQL Server path over DBWork. Load and save also have an
' OLE DB path over ACCWork, picked by the overloads that take IsAccess. Load runs the procedure
' and hands the reader to the matching GetObject, which copies columns by position into the
' private fields and closes the reader. Save inserts when ID is 0 and updates otherwise, then
' keeps the new key in the object. Errors caught in these methods are shown in a message box and
' returned as False.
Imports BNH_SECURYTY05
Imports BLData60.BNHBaseDataClass
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms
Public Class DATA_FOExtraCharge_Details_Cls
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Shared by every instance and incremented by each constructor, so it counts the objects built
    ''' so far in the process.
    ''' </summary>
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Sequence number of this instance, taken from the shared counter at construction: the third
    ''' object built returns 3, and the first two keep 1 and 2.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' Starts as True for every new object.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads at most one row and maps columns 0 to 17 by position, so the _Load procedure must
    ''' return them in this order. If no row comes back, the fields keep their previous values and
    ''' True is still returned. IsAccess is never read; it only separates this overload. False comes
    ''' back only when an exception is caught, because the Catch has no Return and a Boolean
    ''' function then returns False.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both arguments, so GetValue runs even for a null column. Only the
                ' chosen result is assigned, converted implicitly to the field's type.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGuid = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarParent = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarParentGUID = IIf(myReader.IsDBNull(3), System.Guid.Empty, myReader.GetValue(3))
                mvarInHouse = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarInHouseGUID = IIf(myReader.IsDBNull(5), System.Guid.Empty, myReader.GetValue(5))
                ' A null date becomes BNH_MIN_DATE, the same value the constructors use for an
                ' unset date.
                mvarNgayThang = IIf(myReader.IsDBNull(6), BNH_MIN_DATE, myReader.GetValue(6))
                mvarMaTK = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarTenTK = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarSoLuong = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarDonGia = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarThanhTien = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                ' A null status maps to Active, which is 0.
                mvarStatus = IIf(myReader.IsDBNull(12), TypeStatus.Active, myReader.GetValue(12))
                ' The row gives only the user's ID; the rest of that user is loaded after the
                ' reader closes.
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarTGTN = IIf(myReader.IsDBNull(14), BNH_MIN_DATE, myReader.GetValue(14))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarTGTN2 = IIf(myReader.IsDBNull(16), BNH_MIN_DATE, myReader.GetValue(16))
                mvarGhiChu = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
            End If

            ' The reader is closed before the two user loads run, so no reader from this query is
            ' still open while they execute.
            myReader.Close()
            ' Each user object takes this object's OLE DB connection and I/O setting before
            ' Load(True), so it reads from the same source as the row.
            mvarNguoiDung.ACCWork = Me.ACCWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load(True)

            mvarNguoiDung2.ACCWork = Me.ACCWork
            mvarNguoiDung2.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung2.Load(True)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Closes the reader only if the failure happened before the normal Close.
            If Not myReader.IsClosed Then myReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Expects columns 0 to 21. Unlike the OLE DB version, it does not load the two user objects,
    ''' so after a SQL Server load NguoiDung and NguoiDung2 hold only their IDs.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGuid = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarParent = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarParentGUID = IIf(myReader.IsDBNull(3), System.Guid.Empty, myReader.GetValue(3))
                mvarInHouse = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarInHouseGUID = IIf(myReader.IsDBNull(5), System.Guid.Empty, myReader.GetValue(5))
                mvarNgayThang = IIf(myReader.IsDBNull(6), BNH_MIN_DATE, myReader.GetValue(6))
                mvarMaTK = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarTenTK = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarSoLuong = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarDonGia = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarThanhTien = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarStatus = IIf(myReader.IsDBNull(12), TypeStatus.Active, myReader.GetValue(12))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarTGTN = IIf(myReader.IsDBNull(14), BNH_MIN_DATE, myReader.GetValue(14))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarTGTN2 = IIf(myReader.IsDBNull(16), BNH_MIN_DATE, myReader.GetValue(16))
                mvarGhiChu = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
                ' Column 18 is the in-memory day count.
                NgayThu = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                ' A null AutoPost becomes 0, which converts to False. Null TuNgay and DenNgay
                ' become 0.
                AutoPost = IIf(myReader.IsDBNull(19), 0, myReader.GetValue(19))
                TuNgay = IIf(myReader.IsDBNull(20), 0, myReader.GetValue(20))
                DenNgay = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))

            End If

            myReader.Close()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Not myReader.IsClosed Then myReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Loads by ID. False is returned when GetObject showed an error. Errors raised in this
    ''' method show a message box and return False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCMD As SqlCommand
        Dim strSQL As String
        myCMD = New SqlCommand

        Try

            ' With the default constructor this runs DATA_FOExtraCharge_Details_Load; an object
            ' built with New(Table) runs Table & "_Load" instead. mvarID must be set beforehand,
            ' because it is the only parameter.
            strSQL = TableName & "_Load"
            myCMD.CommandText = strSQL
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarID", mvarID)
            myCMD.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = myCMD.ExecuteReader()

            ' An empty result still counts as success, so True does not prove that a row was
            ' found.
            If Not GetObject(myReader) Then Return False

            ' GetObject has already closed the reader; this only drops the reference.
            myReader = Nothing

            myCMD = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' The OLE DB provider binds parameters by position, so the name given here does not matter,
    ''' only the single ID value. IsAccess only selects this overload.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCMD As OleDbCommand
        Dim strSQL As String
        myCMD = New OleDbCommand

        Try

            strSQL = TableName & "_Load"
            myCMD.CommandText = strSQL
            myCMD.Connection = ACCWork
            myCMD.Parameters.AddWithValue("@mvarID", mvarID)
            myCMD.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader = myCMD.ExecuteReader()

            If Not GetObject(myReader, True) Then Return False

            myReader = Nothing

            myCMD = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Dim myCMD As SqlCommand

        myCMD = New SqlCommand()
        ' An ID of 0 means the row is not stored yet. In that case the insert procedure is used,
        ' and @mvarID becomes an output parameter that the procedure fills with the new key.
        ' Otherwise the existing ID is sent as input to the update.
        If mvarID = 0 Then
            myCMD.CommandText = TableName & "_Insert"

            myCMD.Parameters.AddWithValue("@mvarID", mvarID)
            myCMD.Parameters.Item("@mvarID").Direction = ParameterDirection.Output
        Else
            myCMD.Parameters.AddWithValue("@mvarID", mvarID)
            myCMD.CommandText = TableName & "_Update"
        End If
        myCMD.Connection = DBWork
        myCMD.CommandType = CommandType.StoredProcedure

        ' Any save with an empty Guid assigns a new one. The object keeps that Guid even if the
        ' save then fails, because it is set before the Try.
        If mvarGuid = System.Guid.Empty Then mvarGuid = System.Guid.NewGuid

        myCMD.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        myCMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCMD.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
        myCMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        myCMD.Parameters.AddWithValue("@mvarInHouseGUID", mvarInHouseGUID)
        myCMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCMD.Parameters.AddWithValue("@mvarMaTK", mvarMaTK)
        myCMD.Parameters.AddWithValue("@mvarTenTK", mvarTenTK)
        myCMD.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myCMD.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        myCMD.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        myCMD.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        ' Only the user's ID is sent, so NguoiDung must not be Nothing when Save runs.
        myCMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' mvarTGTN is passed to GetServeDate just before it is bound, so the value sent is
        ' whatever that call leaves in the field.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myCMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' On insert, the second user and time pair is filled from the first user's ID and a fresh
        ' GetServeDate call. On update, NguoiDung2's ID is sent and TGTN2 is sent as it stands.
        If mvarID = 0 Then
            myCMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, DBWork)
        Else
            myCMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCMD.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCMD.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        Dim tran As SqlTransaction
        Try
            ' While a transaction is open on the connection, a SqlCommand must have its
            ' Transaction set before it can execute, hence the next assignment.
            tran = DBWork.BeginTransaction
            myCMD.Transaction = tran
            myCMD.ExecuteNonQuery()
            If mvarID = 0 Then
                ' The new key is copied from the output parameter before Commit.
                mvarID = myCMD.Parameters.Item("@mvarID").Value
            End If
            tran.Commit()
            Save = True
        Catch ex As Exception
            ' tran is Nothing when BeginTransaction itself failed, and its Connection is Nothing
            ' once the transaction has completed, so Rollback is tried only on a live transaction.
            If tran IsNot Nothing AndAlso tran.Connection IsNot Nothing Then tran.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCMD = Nothing
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCMD As OleDbCommand

        myCMD = New OleDbCommand()
        ' Parameters bind by position here. On insert no ID is sent and the Guid comes first; on
        ' update the ID comes first. The order of the adds below must match the procedure's
        ' parameter list. No new Guid is generated on this path, so an empty Guid is sent as it
        ' is.
        If mvarID = 0 Then
            myCMD.CommandText = TableName & "_Insert"
        Else
            myCMD.Parameters.AddWithValue("@mvarID", mvarID)
            myCMD.CommandText = TableName & "_Update"
        End If
        myCMD.Connection = ACCWork
        myCMD.CommandType = CommandType.StoredProcedure

        myCMD.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        myCMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCMD.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
        myCMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        myCMD.Parameters.AddWithValue("@mvarInHouseGUID", mvarInHouseGUID)
        myCMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCMD.Parameters.AddWithValue("@mvarMaTK", mvarMaTK)
        myCMD.Parameters.AddWithValue("@mvarTenTK", mvarTenTK)
        myCMD.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myCMD.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        myCMD.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        myCMD.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' Both time stamps are read through DBWork, as in the SQL Server save.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myCMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        If mvarID = 0 Then
            myCMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, DBWork)
        Else
            myCMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCMD.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCMD.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        ' No transaction is used: the insert and the identity query below are separate commands on
        ' ACCWork.
        Try
            myCMD.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim myCMD2 As OleDbCommand
                myCMD2 = New OleDbCommand()
                myCMD2.Connection = ACCWork
                ' @@IDENTITY gives the last identity value generated on this connection, which is
                ' the inserted row if nothing else inserted on ACCWork in between.
                myCMD2.CommandText = "SELECT @@IDENTITY "
                Try
                    ' ExecuteScalar returns an Object, which converts implicitly to the Integer
                    ' field.
                    mvarID = myCMD2.ExecuteScalar
                    myCMD2 = Nothing
                Catch ex As Exception
                    myCMD2 = Nothing
                    ' A failure here shows a message. Save returns False and mvarID stays 0.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCMD = Nothing
    End Function

    ''' <summary>
    ''' Every reference field gets a non-Nothing default, so GetObject and Save can set and read
    ''' user IDs directly. Numeric fields, mvarID included, stay 0, so a new object saves as an
    ''' insert.
    ''' </summary>
    Public Sub New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        mvarNgayThang = BNH_MIN_DATE
        mvarGuid = System.Guid.Empty
        mvarParentGUID = System.Guid.Empty
        mvarInHouseGUID = System.Guid.Empty
        mvarMaTK = ""
        mvarTenTK = ""
        mvarNguoiDung = New BNH_SECURYTY05.BSNguoiDung
        mvarTGTN = BNH_MIN_DATE
        mvarNguoiDung2 = New BNH_SECURYTY05.BSNguoiDung
        mvarTGTN2 = BNH_MIN_DATE
        mvarGhiChu = ""
        TableName = "DATA_FOExtraCharge_Details"

    End Sub

    ''' <summary>
    ''' Applies the same defaults and then replaces TableName with Table, so every procedure name is
    ''' built from Table. For example, New("X") loads through X_Load and deletes through X_Delete.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        mvarNgayThang = BNH_MIN_DATE
        mvarGuid = System.Guid.Empty
        mvarParentGUID = System.Guid.Empty
        mvarInHouseGUID = System.Guid.Empty
        mvarMaTK = ""
        mvarTenTK = ""
        mvarNguoiDung = New BNH_SECURYTY05.BSNguoiDung
        mvarTGTN = BNH_MIN_DATE
        mvarNguoiDung2 = New BNH_SECURYTY05.BSNguoiDung
        mvarTGTN2 = BNH_MIN_DATE

        mvarGhiChu = ""
        TableName = "DATA_FOExtraCharge_Details"
        TableName = Table

    End Sub

    Public Overloads Overrides Function Delete() As Boolean
        Dim myCMD As SqlCommand
        myCMD = New SqlCommand
        ' An object with ID 0 reports success without touching the database. A failed delete shows
        ' the error and returns the Boolean default, False.
        If mvarID = 0 Then
            Return True
        End If
        myCMD = New SqlCommand
        myCMD.CommandText = TableName & "_Delete"
        myCMD.Connection = DBWork
        myCMD.CommandType = CommandType.StoredProcedure
        myCMD.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCMD = Nothing
    End Function

    ''' <summary>
    ''' Sends this object's own Guid, not ParentGUID, to the _Delete_ByParent procedure. The ID
    ''' check below still applies, so an object with a Guid but ID 0 returns True without calling
    ''' the database.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCMD As SqlCommand
        myCMD = New SqlCommand
        If mvarID = 0 Then
            Return True
        End If
        myCMD = New SqlCommand
        myCMD.CommandText = TableName & "_Delete_ByParent"
        myCMD.Connection = DBWork
        myCMD.CommandType = CommandType.StoredProcedure
        myCMD.Parameters.AddWithValue("@mvarGuid", mvarGuid)
        Try
            myCMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCMD = Nothing
    End Function

#Region "   --- Code tinh toan Not Save ---"

    '------------------- Bien dung cho Not Save ---------------------

    Private mvarReportFileName As String
    ''' <summary>
    ''' Never sent to or read from the database; it is held only for callers.
    ''' </summary>
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Database key. A value of 0 means not yet saved, and Save, Delete and DeleteByParent all test
    ''' for it.
    ''' </summary>
    Private mvarID As Integer
    Private mvarGuid As System.Guid
    Property Guid() As System.Guid
        Get
            Guid = mvarGuid
        End Get
        Set(ByVal Value As System.Guid)
            mvarGuid = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting ID before Load chooses which row is read.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property


    Private mvarParent As Integer
    Private mvarParentGUID As System.Guid
    ''' <summary>
    ''' Parent and ParentGUID are saved and loaded side by side, but nothing here checks that they
    ''' refer to the same row.
    ''' </summary>
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property


    Public Property ParentGUID() As System.Guid
        Get
            Return mvarParentGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarParentGUID = Value
        End Set
    End Property

    Private mvarInHouse As Integer
    Private mvarInHouseGUID As System.Guid
    ''' <summary>
    ''' Saved and loaded with InHouseGUID as a pair, with no consistency check between the two.
    ''' </summary>
    Public Property InHouse() As Integer
        Get
            InHouse = mvarInHouse
        End Get
        Set(ByVal Value As Integer)
            mvarInHouse = Value
        End Set
    End Property
    Public Property InHouseGUID() As System.Guid
        Get
            Return mvarInHouseGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarInHouseGUID = Value
        End Set
    End Property

    Private mvarNgayThang As Date
    ''' <summary>
    ''' Holds BNH_MIN_DATE when never set or when the column was null.
    ''' </summary>
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    Private mvarMaTK As String
    Private mvarTenTK As String
    ''' <summary>
    ''' Both codes default to an empty string, and a null column also loads as an empty string.
    ''' </summary>
    Public Property MaTK() As String
        Get
            MaTK = mvarMaTK
        End Get
        Set(ByVal Value As String)
            mvarMaTK = Value
        End Set
    End Property
    Public Property TenTK() As String
        Get
            TenTK = mvarTenTK
        End Get
        Set(ByVal Value As String)
            mvarTenTK = Value
        End Set
    End Property

    Private mvarSoLuong As Integer
    ''' <summary>
    ''' Integer count, whereas DonGia and ThanhTien are Double.
    ''' </summary>
    Public Property SoLuong() As Integer
        Get
            SoLuong = mvarSoLuong
        End Get
        Set(ByVal Value As Integer)
            mvarSoLuong = Value
        End Set
    End Property

    Private mvarDonGia As Double
    Public Property DonGia() As Double
        Get
            DonGia = mvarDonGia
        End Get
        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property


    Private mvarThanhTien As Double
    ''' <summary>
    ''' Stored exactly as given, because nothing here multiplies SoLuong by DonGia. With SoLuong 2
    ''' and DonGia 50, ThanhTien stays whatever was last set or loaded.
    ''' </summary>
    Public Property ThanhTien() As Double
        Get
            ThanhTien = mvarThanhTien
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property


    ''' <summary>
    ''' Active is 0, so both a fresh object and a null status column give Active.
    ''' </summary>
    Public Enum TypeStatus
        Active = 0
        Deactive = 1
    End Enum
    Private mvarStatus As TypeStatus
    Public Property Status() As TypeStatus
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As TypeStatus)
            mvarStatus = Value
        End Set
    End Property

    Private mvarNguoiDung As BSNguoiDung
    ''' <summary>
    ''' Save sends only this user's ID. The OLE DB load fills the whole user, while the SQL Server
    ''' load sets just the ID.
    ''' </summary>
    Public Property NguoiDung() As BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Private mvarTGTN As Date
    ''' <summary>
    ''' Refreshed through GetServeDate on every save, before it is sent.
    ''' </summary>
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    Private mvarNguoiDung2 As BSNguoiDung
    ''' <summary>
    ''' On insert, Save sends NguoiDung's ID in place of this one, so this user is written only by
    ''' updates.
    ''' </summary>
    Public Property NguoiDung2() As BSNguoiDung
        Get
            NguoiDung2 = mvarNguoiDung2
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property

    Private mvarTGTN2 As Date
    ''' <summary>
    ''' Stamped through GetServeDate on insert; on update it is sent unchanged.
    ''' </summary>
    Public Property TGTN2() As Date
        Get
            TGTN2 = mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property

    Private mvarGhiChu As String
    ''' <summary>
    ''' Empty string by default and when the column is null.
    ''' </summary>
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property


    ''' <summary>
    ''' Kept in memory only. Save never writes NgayThu, AutoPost, TuNgay or DenNgay. Only the SQL
    ''' Load fills them, from columns 18 to 21.
    ''' </summary>
    Private _NgayThu As Integer
    Public Property NgayThu() As Integer
        Get
            Return _NgayThu
        End Get
        Set(value As Integer)
            _NgayThu = value
        End Set
    End Property

    Private _AutoPost As Boolean
    ''' <summary>
    ''' Filled from an integer column; any nonzero value reads as True, and null reads as False.
    ''' </summary>
    Public Property AutoPost As Boolean
        Get
            Return _AutoPost
        End Get
        Set(value As Boolean)
            _AutoPost = value
        End Set
    End Property

    Private _TuNgay As Integer
    ''' <summary>
    ''' Held as an Integer rather than a date; a null column gives 0.
    ''' </summary>
    Public Property TuNgay As Integer
        Get
            Return _TuNgay
        End Get
        Set(value As Integer)
            _TuNgay = value
        End Set
    End Property

    Private _DenNgay As Integer
    ''' <summary>
    ''' Integer like TuNgay, and 0 when the column is null.
    ''' </summary>
    Public Property DenNgay As Integer
        Get
            Return _DenNgay
        End Get
        Set(value As Integer)
            _DenNgay = value
        End Set
    End Property
End Class
