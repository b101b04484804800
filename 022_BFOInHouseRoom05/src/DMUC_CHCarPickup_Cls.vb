' Maps one database row of nineteen columns onto an object and back, through stored procedures.
' Every procedure name except the GUID lookup is built from TableName plus a suffix, and there are
' two paths for each operation: SQL Server over DBWork and OLE DB over ACCWork. The load methods
' run a procedure and pass the reader to the matching GetObject, which copies the columns by
' position and closes the reader. The save methods insert when ID is 0 and update otherwise,
' stamping times and user IDs. The SQL Server save can also write an audit record through
' BSTheoDoiHanhDong once the row is committed.
Imports System.Data.SqlClient
Imports BSHotelSercurity
Imports BSHotelSercurity.BSHSubFunctions
Imports BNH_SECURYTY05
Imports BLData60

''' <summary>
''' Errors in the database methods are not rethrown; they are shown in a message box titled with
''' Title, and the method then returns False or Nothing.
''' </summary>
Public Class DMUC_CHCarPickup_Cls
    Inherits BNHBaseDataClass

    'Statis
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Ordinal fixed when the object is built: the third object constructed gets 3. Copy overwrites
    ''' it with the shared count at copy time and does not increment that count.
    ''' </summary>
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    '==============
    'Spy Action
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True, so auditing is on unless a caller switches it off before saving.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    '=============
    'Report
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Private mvarReportFileName As String


    ''' <summary>
    ''' An ID of 0 marks an object with no stored row. Save inserts it, and Delete and
    ''' DeleteByParent return True without touching the database.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Private mvarID As Integer

    ''' <summary>
    ''' Sent with every save, and it is the only key DeleteByParent passes to its procedure.
    ''' </summary>
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Private mvarParent As Integer

    ''' <summary>
    ''' The lookup key for both LoadByMa overloads; set it before calling them.
    ''' </summary>
    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(Value As String)
            mvarMa = Value
        End Set
    End Property
    Private mvarMa As String = ""

    Public Property BienSo() As String
        Get
            Return mvarBienSo
        End Get
        Set(Value As String)
            mvarBienSo = Value
        End Set
    End Property
    Private mvarBienSo As String = ""

    Public Property LaiXe() As Integer
        Get
            Return mvarLaiXe
        End Get
        Set(Value As Integer)
            mvarLaiXe = Value
        End Set
    End Property
    Private mvarLaiXe As Integer

    Public Property LaiXeTen() As String
        Get
            Return mvarLaiXeTen
        End Get
        Set(Value As String)
            mvarLaiXeTen = Value
        End Set
    End Property
    Private mvarLaiXeTen As String = ""

    Public Property DienThoai() As String
        Get
            Return mvarDienThoai
        End Get
        Set(Value As String)
            mvarDienThoai = Value
        End Set
    End Property
    Private mvarDienThoai As String = ""

    Public Property DienThoai2() As String
        Get
            Return mvarDienThoai2
        End Get
        Set(Value As String)
            mvarDienThoai2 = Value
        End Set
    End Property
    Private mvarDienThoai2 As String = ""

    Public Property ChuSoHuu() As Integer
        Get
            Return mvarChuSoHuu
        End Get
        Set(Value As Integer)
            mvarChuSoHuu = Value
        End Set
    End Property
    Private mvarChuSoHuu As Integer

    Public Property ChuSoHuuTen() As String
        Get
            Return mvarChuSoHuuTen
        End Get
        Set(Value As String)
            mvarChuSoHuuTen = Value
        End Set
    End Property
    Private mvarChuSoHuuTen As String = ""

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Private mvarGhiChu As String = ""

    Public Property GhiChu2() As String
        Get
            Return mvarGhiChu2
        End Get
        Set(Value As String)
            mvarGhiChu2 = Value
        End Set
    End Property
    Private mvarGhiChu2 As String = ""

    ''' <summary>
    ''' The lookup key for LoadByGUID. The SQL Server Save replaces Guid.Empty with a new value
    ''' before writing, so after that save this holds the stored GUID.
    ''' </summary>
    Public Property GUID() As Guid
        Get
            Return mvarGUID
        End Get
        Set(Value As Guid)
            mvarGUID = Value
        End Set
    End Property
    Private mvarGUID As Guid = Guid.Empty

    Public Property IsDeleted() As Boolean
        Get
            Return mvarIsDeleted
        End Get
        Set(Value As Boolean)
            mvarIsDeleted = Value
        End Set
    End Property
    Private mvarIsDeleted As Boolean

    Public Property NguoiDung() As BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    ''' <summary>
    ''' Created with the object, so its ID can be assigned in GetObject without a null check.
    ''' </summary>
    Private mvarNguoiDung As New BSNguoiDung

    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    ''' <summary>
    ''' Null date columns load as BNH_MIN_DATE. Every save passes this field through GetServeDate
    ''' before sending it.
    ''' </summary>
    Private mvarTGTN As Date = BNH_MIN_DATE

    ''' <summary>
    ''' Column 16 supplies its ID. On insert Save sends NguoiDung's ID in its place, so a new row
    ''' stores the same user in both slots. Updates send this object's loaded ID unchanged.
    ''' </summary>
    Public Property NguoiDung2() As BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(Value As BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property
    Private mvarNguoiDung2 As New BSNguoiDung

    Public Property TGTN2() As Date
        Get
            Return mvarTGTN2
        End Get
        Set(Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed through GetServeDate only when inserting; an update sends whatever value was loaded
    ''' or assigned.
    ''' </summary>
    Private mvarTGTN2 As Date = BNH_MIN_DATE

    Public Property Status() As TypeStatus
        Get
            Return mvarStatus
        End Get
        Set(Value As TypeStatus)
            mvarStatus = Value
        End Set
    End Property
    Private mvarStatus As TypeStatus

    ''' <summary>
    ''' Stored as an integer; a null status column loads as 0, which is Active.
    ''' </summary>
    Enum TypeStatus
        Active = 0
        Deactive = 1
    End Enum

    '################################################################################
    '#Procedure:	Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
    '################################################################################
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        ' Reads at most one row and maps columns 0 to 18 by position, so the _Load procedures must
        ' return them in this order. If no row is returned, every field keeps its earlier value
        ' and the method still returns True.
        Try
            If myReader.Read() Then
                ' IIf evaluates both branches. GetValue on a null column returns DBNull.Value
                ' without throwing, and IIf then picks the default. The Object result is converted
                ' late-bound to the field's type.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarBienSo = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarLaiXe = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarLaiXeTen = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarDienThoai = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarDienThoai2 = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarChuSoHuu = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarChuSoHuuTen = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarGhiChu = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarGhiChu2 = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarGUID = IIf(myReader.IsDBNull(12), Guid.Empty, myReader.GetValue(12))
                mvarIsDeleted = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarTGTN = IIf(myReader.IsDBNull(15), BNH_MIN_DATE, myReader.GetValue(15))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarTGTN2 = IIf(myReader.IsDBNull(17), BNH_MIN_DATE, myReader.GetValue(17))
                ' The stored integer is converted to TypeStatus, so values other than 0 and 1 pass
                ' through unchecked.
                mvarStatus = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
            End If
            ' The reader is closed before the user objects are loaded, on both the found and the
            ' not-found paths.
            myReader.Close()
            ' Both users get this object's connection and IO method and then load through their
            ' own OLE DB path. After an OLE DB load they therefore carry full data, not just an
            ' ID.
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)
            mvarNguoiDung2.ACCWork = ACCWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load(True)
            Return True
        Catch ex As Exception
            ' The reader is closed here too. The function then ends without a Return, so it yields
            ' the Boolean default, False.
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '################################################################################
    '#Procedure:	Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
    '################################################################################
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' Same column order and null defaults as the OLE DB version; only the provider types
            ' differ.
            If myReader.Read() Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarBienSo = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarLaiXe = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarLaiXeTen = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarDienThoai = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarDienThoai2 = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarChuSoHuu = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarChuSoHuuTen = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarGhiChu = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarGhiChu2 = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarGUID = IIf(myReader.IsDBNull(12), Guid.Empty, myReader.GetValue(12))
                mvarIsDeleted = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarTGTN = IIf(myReader.IsDBNull(15), BNH_MIN_DATE, myReader.GetValue(15))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarTGTN2 = IIf(myReader.IsDBNull(17), BNH_MIN_DATE, myReader.GetValue(17))
                mvarStatus = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
            End If
            myReader.Close()
            ' The SQL Server path only hands the connection and IO method to the two users and
            ' never calls Load on them, so only their ID fields are filled here.
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung2.DBWork = DBWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '################################################################################
    '#Procedure:	Public Overloads Overrides Function Load() AS Boolean
    '################################################################################
    Public Overrides Function Load() As Boolean
        ' Runs TableName & "_Load" with the current ID, so set ID first. With the default table
        ' name the procedure is DMUC_CHCarPickup_Load.
        Dim SqlCommand As New SqlCommand
        Try
            Dim strSQL As String
            strSQL = TableName & "_Load"
            SqlCommand.CommandText = strSQL
            SqlCommand.Connection = DBWork
            SqlCommand.Parameters.AddWithValue("@mvarID", mvarID)
            SqlCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = SqlCommand.ExecuteReader()
            ' GetObject closes the reader itself. A missing row still gives True here, so a True
            ' result does not prove the ID exists.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            SqlCommand = Nothing
            Return True
        Catch ex As Exception
            ' An exception leaves the function without a Return, so it returns False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '################################################################################
    '#Procedure:	Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) AS Boolean
    '################################################################################
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        ' The value of IsAccess is never read; passing it only selects this OLE DB overload on
        ' ACCWork.
        Dim SqlCommand As New OleDb.OleDbCommand
        Try
            Dim strSQL As String
            strSQL = TableName & "_Load"
            SqlCommand.CommandText = strSQL
            SqlCommand.Connection = ACCWork
            SqlCommand.Parameters.AddWithValue("@mvarID", mvarID)
            SqlCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDb.OleDbDataReader = SqlCommand.ExecuteReader()
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            SqlCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '################################################################################
    '#Procedure:	Public Function LoadByMa() AS Boolean
    '################################################################################
    Public Function LoadByMa() As Boolean
        ' Looks the record up by Ma. If the procedure returns several rows, only the first is read
        ' into this object.
        Dim SqlCommand As New SqlCommand
        Try
            Dim strSQL As String
            strSQL = TableName & "_Load_ByMa"
            SqlCommand.CommandText = strSQL
            SqlCommand.Connection = DBWork
            SqlCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
            SqlCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = SqlCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            SqlCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '################################################################################
    '#Procedure:	Public Function LoadByGUID() as boolean
    '#Purpose:	    Tim theo GUID
    '################################################################################
    Public Function LoadByGUID() As Boolean
        ' The procedure name is fixed and not built from TableName, so an object made with
        ' New(Table) still queries this procedure. The GUID is sent as its string form.
        Dim SqlCommand As New SqlCommand
        Try
            Dim strSQL As String
            strSQL = "DMUC_CHCarPickup_LoadGUID"
            SqlCommand.CommandText = strSQL
            SqlCommand.Connection = DBWork
            SqlCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID.ToString)
            SqlCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = SqlCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            SqlCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '################################################################################
    '#Procedure:	Public Function LoadByMa(ByRef IsAccess As Boolean) AS Boolean
    '################################################################################
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        ' Same lookup over ACCWork, reading through the OLE DB GetObject, which also loads both
        ' user objects.
        Dim SqlCommand As New OleDb.OleDbCommand
        Try
            Dim strSQL As String
            strSQL = TableName & "_Load_ByMa"
            SqlCommand.CommandText = strSQL
            SqlCommand.Connection = ACCWork
            SqlCommand.Parameters.AddWithValue("@mvar", mvarMa)
            SqlCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDb.OleDbDataReader = SqlCommand.ExecuteReader()
            If Not GetObject(myReader, True) Then Return False
            SqlCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '################################################################################
    '#Procedure:	Public Overloads Overrides Function Save() AS Boolean
    '################################################################################
    Public Overrides Function Save() As Boolean
        ' Builds one insert-or-update command, runs it in a transaction, reads back a new ID, and
        ' then optionally writes the audit record. Parameters are added before the transaction
        ' starts, so GUID generation and the time stamps happen even if the write later fails.
        Dim SqlCommand As New SqlCommand
        'Update du lieu nho Spy
        Dim IsUpdate As Boolean

        ' Insert adds @mvarID as an output parameter that the procedure fills with the new key.
        ' Update sends the existing ID as input.
        If mvarID = 0 Then
            SqlCommand.CommandText = TableName & "_Insert"
            SqlCommand.Parameters.AddWithValue("@mvarID", mvarID)
            SqlCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            ' Remembered separately because mvarID is overwritten after an insert, and the audit
            ' action must still distinguish Add from Edit.
            IsUpdate = True
            SqlCommand.Parameters.AddWithValue("@mvarID", mvarID)
            SqlCommand.CommandText = TableName & "_Update"
        End If
        SqlCommand.Connection = DBWork
        SqlCommand.CommandType = CommandType.StoredProcedure
        SqlCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        SqlCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        SqlCommand.Parameters.AddWithValue("@mvarBienSo", mvarBienSo)
        SqlCommand.Parameters.AddWithValue("@mvarLaiXe", mvarLaiXe)
        SqlCommand.Parameters.AddWithValue("@mvarLaiXeTen", mvarLaiXeTen)
        SqlCommand.Parameters.AddWithValue("@mvarDienThoai", mvarDienThoai)
        SqlCommand.Parameters.AddWithValue("@mvarDienThoai2", mvarDienThoai2)
        SqlCommand.Parameters.AddWithValue("@mvarChuSoHuu", mvarChuSoHuu)
        SqlCommand.Parameters.AddWithValue("@mvarChuSoHuuTen", mvarChuSoHuuTen)
        SqlCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        SqlCommand.Parameters.AddWithValue("@mvarGhiChu2", mvarGhiChu2)
        ' Ensures every row written by this path has a GUID. A copy keeps its source's GUID,
        ' because the value is not empty.
        If mvarGUID = Guid.Empty Then
            mvarGUID = Guid.NewGuid
        End If
        SqlCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        SqlCommand.Parameters.AddWithValue("@mvarIsDeleted", mvarIsDeleted)
        SqlCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        GetServeDate(mvarTGTN, DBWork)
        SqlCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' The insert-versus-update decision is checked again because the user and second time
        ' stamp differ: a new row gets NguoiDung's ID and a stamped TGTN2, while an update keeps
        ' NguoiDung2 and TGTN2 as loaded.
        If mvarID = 0 Then
            SqlCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            SqlCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        SqlCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        SqlCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        ' Only the single procedure call runs inside this transaction; the audit save after it is
        ' outside.
        Dim objTrans As SqlTransaction
        Try
            'BEGIN TRANSACTION
            objTrans = DBWork.BeginTransaction
            SqlCommand.Transaction = objTrans
            'Update du lieu nho Spy
            SqlCommand.ExecuteNonQuery()
            ' The row is durable from this point, even if the audit save below fails.
            objTrans.Commit()
            ' Read after Commit, from the output parameter filled by _Insert.
            If mvarID = 0 Then
                mvarID = SqlCommand.Parameters("@mvarID").Value
            End If
            'END TRANSACTION

            'Check Spy
            If mvarIsSpyAction = True Then
                ' The audit record reuses this object's connection and IO method, names NguoiDung
                ' as its parent, and points at the saved ID. That is the new key after an insert.
                Dim objSpy As New BSTheoDoiHanhDong
                objSpy.DBWork = DBWork
                objSpy.DataIOMethod = DataIOMethod
                objSpy.Parent = mvarNguoiDung
                objSpy.ObjectID = mvarID
                If IsUpdate = True Then
                    objSpy.ActionID = BSTheoDoiAction.Edit
                Else
                    objSpy.ActionID = BSTheoDoiAction.Add
                End If
                objSpy.TableID = 101
                GetServeDate(objSpy.NgayThang, DBWork)
                ' If this save throws, the catch still runs, but Rollback is skipped because a
                ' committed SqlTransaction reports Connection as Nothing. Save then returns False
                ' although the row is stored.
                objSpy.Save()
            End If

            Return True
        Catch ex As Exception
            ' objTrans is Nothing when BeginTransaction itself failed, and its Connection is
            ' Nothing after Commit. Either case skips Rollback.
            If objTrans IsNot Nothing AndAlso objTrans.Connection IsNot Nothing Then objTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        ' Reached only through the catch path, since the success path returns earlier.
        SqlCommand = Nothing
    End Function

    '################################################################################
    '#Procedure:	Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) AS Boolean
    '################################################################################
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' OLE DB save over ACCWork, with no transaction, no GUID generation and no audit record.
        ' An insert sends no ID parameter at all, and the remaining parameters are added in the
        ' same order, since OLE DB matches procedure parameters by position.
        Dim SqlCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            SqlCommand.CommandText = TableName & "_Insert"
        Else
            SqlCommand.Parameters.AddWithValue("@mvarID", mvarID)
            SqlCommand.CommandText = TableName & "_Update"
        End If
        SqlCommand.Connection = ACCWork
        SqlCommand.CommandType = CommandType.StoredProcedure
        SqlCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        SqlCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        SqlCommand.Parameters.AddWithValue("@mvarBienSo", mvarBienSo)
        SqlCommand.Parameters.AddWithValue("@mvarLaiXe", mvarLaiXe)
        SqlCommand.Parameters.AddWithValue("@mvarLaiXeTen", mvarLaiXeTen)
        SqlCommand.Parameters.AddWithValue("@mvarDienThoai", mvarDienThoai)
        SqlCommand.Parameters.AddWithValue("@mvarDienThoai2", mvarDienThoai2)
        SqlCommand.Parameters.AddWithValue("@mvarChuSoHuu", mvarChuSoHuu)
        SqlCommand.Parameters.AddWithValue("@mvarChuSoHuuTen", mvarChuSoHuuTen)
        SqlCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        SqlCommand.Parameters.AddWithValue("@mvarGhiChu2", mvarGhiChu2)
        SqlCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        SqlCommand.Parameters.AddWithValue("@mvarIsDeleted", mvarIsDeleted)
        SqlCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' The stamps here are still taken through DBWork, the SQL Server connection, not ACCWork.
        GetServeDate(mvarTGTN, DBWork)
        SqlCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        If mvarID = 0 Then
            SqlCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            SqlCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        SqlCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        SqlCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        Try
            SqlCommand.ExecuteNonQuery()
            ' Only inserts need a key read back; an update already has its ID.
            If mvarID = 0 Then
                Dim SqlCommand2 As New OleDb.OleDbCommand
                SqlCommand2.Connection = ACCWork
                ' Must run on the same connection right after the insert, since @@IDENTITY reports
                ' the last identity created on that connection. If it fails, the row is stored,
                ' mvarID stays 0 and Save returns False.
                SqlCommand2.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = SqlCommand2.ExecuteScalar()
                    SqlCommand2 = Nothing
                Catch ex As Exception
                    SqlCommand2 = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        SqlCommand = Nothing
    End Function

    ''' <summary>
    ''' Takes the next shared count as this object's ordinal and sets the default table name that
    ''' prefixes the procedure names.
    ''' </summary>
    Public Sub New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        MyBase.TableName = "DMUC_CHCarPickup"
    End Sub

    ''' <summary>
    ''' Table replaces the default, so passing "X" makes the procedures X_Load, X_Insert, X_Update,
    ''' X_Delete and X_Delete_ByParent. LoadByGUID is the exception.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        MyBase.TableName = "DMUC_CHCarPickup"
        MyBase.TableName = Table
    End Sub

    '################################################################################
    '#Procedure:	Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) AS DMUC_CHCarPickup_Cls
    '#Purpose:	    Copy object theo kieu gan don gian
    '################################################################################
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DMUC_CHCarPickup_Cls
        ' MemberwiseClone makes a shallow copy: the clone shares the same two BSNguoiDung
        ' instances as the original, so changing a user's data through one object changes it for
        ' both. On an exception the function returns Nothing.
        Try
            Copy = New DMUC_CHCarPickup_Cls
            Copy = CType(Me.MemberwiseClone(), DMUC_CHCarPickup_Cls)
            ' The clone gets the current shared count as its ordinal, without incrementing it, so
            ' it matches the most recently constructed object.
            Copy.mvarCountMe = mvarCount
            ' Resetting ID makes any later Save insert a new row. The GUID is copied, so the SQL
            ' Server save keeps the original's value.
            Copy.ID = 0
            ' IsSave picks whether the clone is written at once, and IsAccess picks the provider.
            ' The save's Boolean result is not checked.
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


    '################################################################################
    '#Procedure:	Public Overloads Overrides Function Delete() AS Boolean
    '################################################################################
    Public Overrides Function Delete() As Boolean
        ' Removes only this object's row through TableName & "_Delete". An unsaved object counts
        ' as already deleted, and an error gives False.
        Dim SqlCommand As New SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            SqlCommand = New SqlCommand
            SqlCommand.CommandText = TableName & "_Delete"
            SqlCommand.Connection = DBWork
            SqlCommand.CommandType = CommandType.StoredProcedure
            SqlCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                SqlCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        SqlCommand = Nothing
    End Function

    '################################################################################
    '#Procedure:	Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) AS Boolean
    '################################################################################
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        ' OLE DB form of Delete over ACCWork, with the same rule that an ID of 0 returns True.
        Dim SqlCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            SqlCommand = New OleDb.OleDbCommand
            SqlCommand.CommandText = TableName & "_Delete"
            SqlCommand.Connection = ACCWork
            SqlCommand.CommandType = CommandType.StoredProcedure
            SqlCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                SqlCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End If

        SqlCommand = Nothing
    End Function

    '################################################################################
    '#Procedure:	Public Function DeleteByParent() AS Boolean
    '################################################################################
    Public Function DeleteByParent() AS Boolean
        ' Removes every row whose Parent matches this object's Parent. The guard tests this
        ' object's ID, not Parent, so an unsaved object deletes nothing even when Parent is set.
        Dim SqlCommand As New SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            SqlCommand = New SqlCommand
            SqlCommand.CommandText = TableName & "_Delete_ByParent"
            SqlCommand.Connection = DBWork
            SqlCommand.CommandType = CommandType.StoredProcedure
            SqlCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
            Try
                SqlCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        SqlCommand = Nothing
    End Function

    '################################################################################
    '#Procedure:	Public Function DeleteByParent(ByRef IsAccess As Boolean) AS Boolean
    '################################################################################
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        ' OLE DB form over ACCWork, with the same ID guard and Parent key.
        Dim SqlCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            SqlCommand = New OleDb.OleDbCommand
            SqlCommand.CommandText = TableName & "_Delete_ByParent"
            SqlCommand.Connection = ACCWork
            SqlCommand.CommandType = CommandType.StoredProcedure
            SqlCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
            Try
                SqlCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End If

        SqlCommand = Nothing
    End Function

    '################################################################################
    '#Property:	Public Overrides Function ToString() AS string
    '################################################################################
    Public Overrides Function ToString() As String
        ' The text shown for this object comes from BienSo alone; Ma and the other fields play no
        ' part.
        Return mvarBienSo.Trim
    End Function
End Class
