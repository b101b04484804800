' Maps one row of the DMUC_CHDinhNghiaTK table, or another table named at construction, to an
' object with one field per column. It loads, saves and deletes that row through stored procedures
' whose names are TableName plus a suffix. Each operation has a SQL Server form that uses DBWork
' and an Access form, chosen by the IsAccess overload, that uses ACCWork. Loads go through a
' private GetObject that copies the first result row into the fields and then loads the linked
' user object, plus the outlet object on the SQL Server path. Save inserts when ID is 0 and
' updates otherwise, writing a new key back into ID. Errors in these operations are shown in a
' message box and the method then returns False.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLData60.BNHBaseDataClass

''' <summary>
''' One row as an object; TableName, DBWork, ACCWork, DataIOMethod and Title are not declared here
''' and come from the inherited base type.
''' </summary>
Public Class BLDinhNghiaTK
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances: it counts constructions so each new instance can take the next
    ''' sequence number.
    ''' </summary>
    Shared Dim mvarCount As Int32
    ''' <summary>
    ''' This instance's number, taken from mvarCount at construction; Copy assigns the counter's
    ''' current value instead, because MemberwiseClone runs no constructor.
    ''' </summary>
    Dim mvarCountMe As Int32
    Public ReadOnly Property Count() As Int32
        Get
            Return mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' When True, the SQL Server Save writes an audit record after committing; the Access Save
    ''' never reads it.
    ''' </summary>
    Dim mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
    Dim mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Load data in to Object from OleDbDataReader structure
    ''' </summary>
    ''' <param name="myReader">OleDbDataReader structure</param>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        ' Columns are read by position, so the procedure must return ID, Parent, Ma, Ten, GhiChu,
        ' TKNo, TKCo, TKThue, TKSC, TyLeThue, TyLeSC, MaKH, KhachHang, TGTN, CapDo and the user ID
        ' in that order; NULL becomes 0 or an empty string.
        Try
            ' Only the first row is used; if there is none, every field keeps its previous value
            ' and the method still returns True, so the result alone does not tell a miss from a
            ' hit.
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarGhiChu = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarTKNo = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarTKCo = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarTKThue = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarTKSC = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarTyLeThue = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarTyLeSC = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarMaKH = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarKhachHang = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarTGTN = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarCapDo = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
            End If
            ' The reader is closed before the user object is handed the same connection and
            ' loaded.
            myReader.Close()
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            ' Only the user is reloaded on the Access path; ObjectOutlet is not refreshed here,
            ' unlike in the SQL Server variant.
            mvarNguoiDung.Load(True)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Load data in to Object from SqlDataReader structure
    ''' </summary>
    ''' <param name="myReader">SqlDataReader structure</param>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        ' Same column order and NULL defaults as the Access variant; afterwards it loads the user
        ' through DBWork and then the outlet whose ID is this row's Parent.
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarGhiChu = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarTKNo = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarTKCo = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarTKThue = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarTKSC = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarTyLeThue = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarTyLeSC = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarMaKH = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarKhachHang = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarTGTN = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarCapDo = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
            End If
            myReader.Close()
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()

            ' Parent doubles as the outlet key: for example, a row with Parent 3 loads record 3 of
            ' DMUC_CHOutlet into ObjectOutlet.
            mvarObjectOutlet.ID = mvarParent
            mvarObjectOutlet.DBWork = DBWork
            mvarObjectOutlet.Load()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    '''     GET AN OBJECT FROM DATABASE
    ''' </summary>
    ''' <remarks>
    '''     Return an object from database, input value through mvarID
    ''' </remarks>
    Public Overrides Function Load() As Boolean
        ' Reads the row whose ID is mvarID through TableName_Load, for example
        ' DMUC_CHDinhNghiaTK_Load with the default constructor, so ID must be set before calling.
        Dim myCommand As New SqlCommand
        Try
            Dim myReader As SqlDataReader
            Dim myStoreName As String = TableName & "_Load"
            myCommand.CommandText = myStoreName
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            ' GetObject closes the reader itself; a False from it means it already reported an
            ' exception, and the load ends with False.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        ' Same flow as Load but through OleDb and ACCWork; OleDb binds parameters by position, so
        ' the @mvarID name only labels the single argument.
        Dim myCommand As New OleDbCommand

        Try
            Dim myReader As OleDbDataReader
            Dim myStoreName As String = TableName & "_Load"
            myCommand.CommandText = myStoreName
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    '''     GET AN OBJECT FROM DATABASE
    ''' </summary>
    ''' <remarks>
    '''     Return an object from database, input value through mvarMa
    ''' </remarks>
    Function LoadByMa() As Boolean
        ' Looks up by code instead of ID, so Ma must be set first; on a match, ID and all other
        ' fields are overwritten from the row, and on no match they stay as they were.
        Dim myCommand As New SqlCommand
        Try
            Dim myReader As SqlDataReader
            Dim myStoreName As String = TableName & "_Load_ByMa"
            myCommand.CommandText = myStoreName
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    '''     GET AN OBJECT FROM DATABASE
    ''' </summary>
    ''' <remarks>
    '''     Return an object from database, input value through mvarParent and mvarMa
    ''' </remarks>
    Function LoadByParentAndMa() As Boolean
        ' Uses the literal DMUC_CHDinhNghiaTK prefix rather than TableName, so an instance built
        ' with another table name still calls this table's procedure; Parent and Ma must both be
        ' set, and the code is looked up within that one parent.
        Dim myCommand As New SqlCommand
        Try
            Dim myReader As SqlDataReader
            Dim myStoreName As String = "DMUC_CHDinhNghiaTK" & "_Load_ByParent_AND_MA"
            myCommand.CommandText = myStoreName
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
            myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        ' Access counterpart of LoadByMa; the single parameter is matched by position, so its name
        ' does not have to equal the procedure's.
        Dim myCommand As New OleDbCommand
        Try
            Dim myReader As OleDbDataReader
            Dim myStoreName As String = TableName & "_Load_ByMa"
            myCommand.CommandText = myStoreName
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvar", mvarMa)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader, True) Then Return False
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    '''     SAVE AN OBJECT INTO DATABASE
    ''' </summary>
    ''' <remarks>
    '''     Save object into database ,mode can be add new or modified
    ''' </remarks>
    Public Overrides Function Save() As Boolean
        ' mvarID chooses the mode: 0 means a new row. On insert, @mvarID is an output parameter
        ' that the procedure fills with the new key, and every other field is bound after it by
        ' name.
        Dim myCommand As New SqlCommand
        Dim IsEdit As Boolean

        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsEdit = True
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarTKNo", mvarTKNo)
        myCommand.Parameters.AddWithValue("@mvarTKCo", mvarTKCo)
        myCommand.Parameters.AddWithValue("@mvarTKThue", mvarTKThue)
        myCommand.Parameters.AddWithValue("@mvarTKSC", mvarTKSC)
        myCommand.Parameters.AddWithValue("@mvarTyLeThue", mvarTyLeThue)
        myCommand.Parameters.AddWithValue("@mvarTyLeSC", mvarTyLeSC)
        myCommand.Parameters.AddWithValue("@mvarMaKH", mvarMaKH)
        myCommand.Parameters.AddWithValue("@mvarKhachHang", mvarKhachHang)
        ' GetServeDate receives mvarTGTN and the connection before the value is bound, so whatever
        ' it leaves in the field is what gets stored.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        ' Only the user's ID is stored, not the user object.
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        Dim myTrans As SqlTransaction = Nothing
        Try
            ' The write runs inside a transaction on DBWork, and the new key is copied from the
            ' output parameter before Commit.
            myTrans = DBWork.BeginTransaction
            myCommand.Transaction = myTrans
            myCommand.ExecuteNonQuery()
            ' Example: a new object with ID 0 whose insert yields key 42 ends with ID 42, so a
            ' later Save on the same object takes the update branch.
            If mvarID = 0 Then mvarID = myCommand.Parameters("@mvarID").Value
            myTrans.Commit()
            ' Audit logging runs after Commit and outside that transaction; the record carries the
            ' user, the saved ID, Edit or Add according to IsEdit, the fixed table id 79 and a
            ' date from GetServeDate.
            If mvarIsSpyAction Then
                Dim objTheoDoi As New BSHotelSercurity.BSTheoDoiHanhDong
                objTheoDoi.DBWork = DBWork
                objTheoDoi.DataIOMethod = DataIOMethod
                objTheoDoi.Parent = mvarNguoiDung
                objTheoDoi.ObjectID = mvarID
                If IsEdit Then
                    objTheoDoi.ActionID = BSHotelSercurity.BSTheoDoiAction.Edit
                Else
                    objTheoDoi.ActionID = BSHotelSercurity.BSTheoDoiAction.Add
                End If
                objTheoDoi.TableID = 79
                BSHotelSercurity.BSHSubFunctions.GetServeDate(objTheoDoi.NgayThang, DBWork)
                objTheoDoi.Save()
            End If
            Return True
        Catch ex As Exception
            ' SqlTransaction.Connection is Nothing once the transaction has committed or rolled
            ' back, so Rollback runs only for failures before Commit; a failure in the audit step
            ' still returns False even though the row is already saved.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' There is no transaction and no audit record here. ID 0 inserts without an @mvarID
        ' parameter; a nonzero ID updates with @mvarID placed first, and because OleDb binds by
        ' position, this order must match the update procedure's parameter order.
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarTKNo", mvarTKNo)
        myCommand.Parameters.AddWithValue("@mvarTKCo", mvarTKCo)
        myCommand.Parameters.AddWithValue("@mvarTKThue", mvarTKThue)
        myCommand.Parameters.AddWithValue("@mvarTKSC", mvarTKSC)
        myCommand.Parameters.AddWithValue("@mvarTyLeThue", mvarTyLeThue)
        myCommand.Parameters.AddWithValue("@mvarTyLeSC", mvarTyLeSC)
        myCommand.Parameters.AddWithValue("@mvarMaKH", mvarMaKH)
        myCommand.Parameters.AddWithValue("@mvarKhachHang", mvarKhachHang)
        ' The date step uses DBWork, the SQL Server connection, even on this Access path.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        Try
            myCommand.ExecuteNonQuery()
            ' No output parameter is used here, so the new key is read with SELECT @@IDENTITY on
            ' the same ACCWork connection right after the insert; that returns the last identity
            ' generated on that connection.
            If mvarID = 0 Then
                Dim myCmd As New OleDbCommand
                myCmd.Connection = ACCWork
                myCmd.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = myCmd.ExecuteScalar
                    myCmd = Nothing
                Catch myEx As Exception
                    myCmd = Nothing
                    MessageBox.Show(myEx.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch myEx As Exception
            MessageBox.Show(myEx.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    '''     Create an object's Copy
    ''' </summary>
    ''' <remarks>
    '''     Create an object's Copy
    ''' </remarks>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLDinhNghiaTK
        ' MemberwiseClone makes a shallow copy: value and string fields are duplicated, but the
        ' copy shares the same NguoiDung and ObjectOutlet objects with the original.
        Try
            Copy = New BLDinhNghiaTK
            Copy = CType(Me.MemberwiseClone(), BLDinhNghiaTK)
            ' The New on the line above only bumps the shared counter before being replaced by the
            ' clone; for example, a count of 5 becomes 6, and the clone's Count is 6.
            Copy.mvarCountMe = mvarCount
            ' An ID of 0 makes any later Save of the copy insert a new row instead of updating the
            ' original's.
            Copy.ID = 0
            ' With IsSave, the copy is stored at once through the chosen provider; its Save result
            ' is not checked, so the copy is returned either way.
            If IsSave Then
                If IsAccess Then
                    Copy.Save(True)
                Else
                    Copy.Save()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    '''     DELETE AN OBJECT FROM DATABASE
    ''' </summary>
    ''' <remarks>
    '''     DELETE AN OBJECT FROM DATABASE
    ''' </remarks>
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New Data.SqlClient.SqlCommand
        ' ID 0 means the object was never stored, so True is returned without touching the
        ' database.
        If mvarID = 0 Then Return True

        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            ' Deletes by ID through TableName_Delete; the in-memory fields, including ID, are left
            ' as they were.
            myCommand.ExecuteNonQuery()
            Return True
        Catch myEx As Exception
            MessageBox.Show(myEx.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        ' Same rule as the SQL Server Delete: an unsaved object with ID 0 returns True without
        ' running the procedure.
        If mvarID = 0 Then Return True

        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch myEx As Exception
            MessageBox.Show(myEx.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    '''     DELETE AN OBJECT FROM DATABASE
    ''' </summary>
    ''' <remarks>
    '''     DELETE AN OBJECT FROM DATABASE
    ''' </remarks>
    Function DeleteByParent() As Boolean
        Dim myCommand As New Data.SqlClient.SqlCommand
        ' Removes every row whose Parent equals mvarParent, not just this one. The shortcut needs
        ' both ID and Parent to be 0; for example, ID 5 with Parent 0 still runs the procedure
        ' with Parent 0.
        If mvarID = 0 AndAlso mvarParent = 0 Then Return True

        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch myEx As Exception
            MessageBox.Show(myEx.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Access version of DeleteByParent; it has the same ID 0 and Parent 0 shortcut and the same
    ''' Parent-wide scope.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 AndAlso mvarParent = 0 Then Return True

        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch myEx As Exception
            MessageBox.Show(myEx.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

#Region "Proprety"
    Public Const TABLE_CHOutlet = "DMUC_CHOutlet"
    ''' <summary>
    ''' Bound to DMUC_CHOutlet at construction and filled only by the SQL Server load, using Parent
    ''' as its ID.
    ''' </summary>
    Dim mvarObjectOutlet As New BLData60.BLMaTenParent(TABLE_CHOutlet)
    Public Property ObjectOutlet() As BLData60.BLMaTenParent
        Get
            Return mvarObjectOutlet
        End Get
        Set(ByVal Value As BLData60.BLMaTenParent)
            mvarObjectOutlet = Value
        End Set
    End Property
    ''' <summary>
    ''' 0 marks an unsaved object: Save inserts, Delete returns at once, and DeleteByParent counts
    ''' it as half of its shortcut test.
    ''' </summary>
    Dim mvarID As Int32
    Public Property ID() As Int32
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Int32)
            mvarID = Value
        End Set
    End Property
    ''' <summary>
    ''' Also serves as the ID used to load ObjectOutlet and as the group that DeleteByParent
    ''' removes.
    ''' </summary>
    Dim mvarParent As Int32
    Public Property Parent() As Int32
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Int32)
            mvarParent = Value
        End Set
    End Property
    Dim mvarMa As String = ""
    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Dim mvarTen As String = ""
    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    Dim mvarGhiChu As String = ""
    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Dim mvarTKNo As String = ""
    Public Property TKNo() As String
        Get
            Return mvarTKNo
        End Get
        Set(ByVal Value As String)
            mvarTKNo = Value
        End Set
    End Property
    Dim mvarTKCo As String = ""
    Public Property TKCo() As String
        Get
            Return mvarTKCo
        End Get
        Set(ByVal Value As String)
            mvarTKCo = Value
        End Set
    End Property
    Dim mvarTKThue As String = ""
    Public Property TKThue() As String
        Get
            Return mvarTKThue
        End Get
        Set(ByVal Value As String)
            mvarTKThue = Value
        End Set
    End Property
    Dim mvarTKSC As String = ""
    Public Property TKSC() As String
        Get
            Return mvarTKSC
        End Get
        Set(ByVal Value As String)
            mvarTKSC = Value
        End Set
    End Property
    Dim mvarTyLeThue As Double
    Public Property TyLeThue() As Double
        Get
            Return mvarTyLeThue
        End Get
        Set(ByVal Value As Double)
            mvarTyLeThue = Value
        End Set
    End Property
    Dim mvarTyLeSC As Double
    Public Property TyLeSC() As Double
        Get
            Return mvarTyLeSC
        End Get
        Set(ByVal Value As Double)
            mvarTyLeSC = Value
        End Set
    End Property
    Dim mvarMaKH As String = ""
    Public Property MaKH() As String
        Get
            Return mvarMaKH
        End Get
        Set(ByVal Value As String)
            mvarMaKH = Value
        End Set
    End Property
    Dim mvarKhachHang As Int32
    Public Property KhachHang() As Int32
        Get
            Return mvarKhachHang
        End Get
        Set(ByVal Value As Int32)
            mvarKhachHang = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds this default until a load or save sets it; Save passes the field through GetServeDate
    ''' before storing it.
    ''' </summary>
    Dim mvarTGTN As Date = "#1/1/1900#"
    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    Dim mvarCapDo As Int32
    Public Property CapDo() As Int32
        Get
            Return mvarCapDo
        End Get
        Set(ByVal Value As Int32)
            mvarCapDo = Value
        End Set
    End Property
    ''' <summary>
    ''' Created for each instance but shared with copies made by Copy; loads set its ID from the
    ''' row's last column and then call its own Load.
    ''' </summary>
    Dim mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    '''     Auto generate contructor
    ''' </summary>
    ''' <remarks>
    '''     Auto generate contructor
    ''' </remarks>
    Sub New()
        ' Each construction increments the shared counter and records the new value, so the first
        ' instance gets 1 and the second gets 2.
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        TableName = "DMUC_CHDinhNghiaTK"
    End Sub
    ''' <summary>
    '''     Auto generate contructor
    ''' </summary>
    ''' <remarks>
    '''     Auto generate contructor
    ''' </remarks>
    Sub New(ByVal Table As String)
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        TableName = "DMUC_CHDinhNghiaTK"
        ' Replaces the default set on the line above, so the argument always wins and every
        ' TableName-based procedure name follows it.
        TableName = Table
    End Sub
#End Region

#Region "OBJECT METHOD"
    Public Overrides Function ToString() As String
        ' Trimmed name, so anything that calls ToString, such as list controls, shows Ten without
        ' padding.
        Return mvarTen.Trim
    End Function
#End Region
End Class
