' Maps one database row to this object and back through stored procedures named TableName plus a
' suffix such as _Load, _Insert, _Update or _Delete. Load and LoadByMa run a reader and pass it to
' GetObject, which fills the fields by column position and then reloads the ColHotels child
' collection for the row's ID on the same connection. Save, Delete and DeleteByParent each come in
' two forms: a SqlClient form on DBWork and an OleDb form on ACCWork. An ID of 0 means the object
' is not stored yet, so Save inserts and fills in ID, while both Delete methods skip the database.
' Failures are shown in a message box instead of being thrown.
Imports System.Data.SqlClient
Public Class ZENNOLIX_DATA_KhachHang_Cls
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances and incremented by every constructor run, so it counts the objects
    ''' created so far in the process.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' This instance's sequence number, taken from mvarCount at construction and exposed by Count;
    ''' for example, the third object created reads 3.
    ''' </summary>
    Private mvarCountMe As Integer
    Public Sub New()
        mvarCount += 1
        mvarCountMe = mvarCount
        mvarColHotels = New ZENNOLIX_DATA_KhachSan_Coll()
        mvarMa = ""
        mvarTen = ""
        mvarTenNN = ""
        mvarGhiChu = ""
        ' Dates start at BNH_MIN_DATE, which is also the value GetObject stores for a null date
        ' column.
        mvarCreateDate = BNH_MIN_DATE
        mvarNgayBatDau = BNH_MIN_DATE
        mvarNgayKetThuc = BNH_MIN_DATE
        ' TableName is the prefix of every stored procedure name this class calls, for example
        ' DATA_KhachHang_Load.
        MyBase.TableName = "DATA_KhachHang"
    End Sub
    Public Sub New(ByVal Table As String)
        mvarCount += 1
        mvarCountMe = mvarCount
        mvarMa = ""
        mvarColHotels = New ZENNOLIX_DATA_KhachSan_Coll()
        mvarTen = ""
        mvarTenNN = ""
        mvarGhiChu = ""
        mvarCreateDate = BNH_MIN_DATE
        mvarNgayBatDau = BNH_MIN_DATE
        mvarNgayKetThuc = BNH_MIN_DATE
        MyBase.TableName = "DATA_KhachHang"
        ' The argument replaces the default set on the line before, so the same class can drive
        ' another table whose procedures follow the same naming and parameter layout.
        MyBase.TableName = Table
    End Sub

    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Reads at most one row. If the reader has no row, the fields keep their current values, but
    ''' the reader is still closed and the children are still reloaded for the current mvarID. On an
    ''' exception it shows the message and returns False, the Boolean default.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then

                ' Columns are read by position 0 to 12, so the procedure's select list must keep
                ' this order. Each null becomes the same default the constructor uses. GetValue
                ' returns DBNull rather than throwing, so IIf evaluating both branches does no
                ' harm here.
                mvarID = Iif(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGUID = Iif(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarMa = Iif(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = Iif(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarTenNN = Iif(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarGhiChu = Iif(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarIsDeleted = Iif(myReader.IsDBNull(6), False, myReader.GetValue(6))
                mvarCreateDate = Iif(myReader.IsDBNull(7), BNH_MIN_DATE, myReader.GetValue(7))
                mvarUserID = Iif(myReader.IsDBNull(8), System.Guid.Empty, myReader.GetValue(8))
                mvarAutoID = Iif(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarNgayBatDau = Iif(myReader.IsDBNull(10), BNH_MIN_DATE, myReader.GetValue(10))
                mvarNgayKetThuc = Iif(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11))
                mvarAdvanceFuntion = Iif(myReader.IsDBNull(12), 0, myReader.GetValue(12))

            End If
            ' The reader must be closed before LoadByParent runs its own command on the same
            ' connection. A SqlConnection allows only one open reader unless multiple active
            ' result sets are enabled.
            myReader.Close()
            ' The child collection borrows this object's connection and is filled for the row's
            ' ID.
            mvarColHotels.DBWork = MyBase.DBWork
            mvarColHotels.LoadByParent(mvarID, Nothing)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads by the current ID through TableName_Load, so ID must be set first. Returns False when
    ''' GetObject fails or when an exception is shown.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim SQL As String
        Dim cmd As New SqlCommand()
        Dim myReader As SqlDataReader
        Try
            SQL = MyBase.TableName & "_Load"
            cmd.CommandText = SQL
            cmd.Connection = MyBase.DBWork
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandType = Data.CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            If Not Me.GetObject(myReader) Then Return False
            myReader = Nothing
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Works like Load but looks the row up by Ma through TableName_Load_ByMa. When no row matches,
    ''' the object keeps its values and the method still returns True.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim SQL As String
        Dim cmd As New SqlCommand()
        Dim myReader As SqlDataReader
        Try
            SQL = MyBase.TableName & "_Load_ByMa"
            cmd.CommandText = SQL
            cmd.Connection = MyBase.DBWork
            cmd.Parameters.AddWithValue("@mvarMa", mvarMa)
            cmd.CommandType = Data.CommandType.StoredProcedure
            myReader = cmd.ExecuteReader()
            If Not Me.GetObject(myReader) Then Return False
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Dim cmd As New SqlCommand()
        If mvarID = 0 Then
            cmd.CommandText = MyBase.TableName & "_Insert"
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandText = MyBase.TableName & "_Update"
        End If
        cmd.Connection = MyBase.DBWork
        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        cmd.Parameters.AddWithValue("@mvarMa", mvarMa)
        cmd.Parameters.AddWithValue("@mvarTen", mvarTen)
        cmd.Parameters.AddWithValue("@mvarTenNN", mvarTenNN)
        cmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        cmd.Parameters.AddWithValue("@mvarIsDeleted", mvarIsDeleted)
        cmd.Parameters.AddWithValue("@mvarCreateDate", mvarCreateDate)
        cmd.Parameters.AddWithValue("@mvarUserID", mvarUserID)
        cmd.Parameters.AddWithValue("@mvarAutoID", mvarAutoID)
        cmd.Parameters.AddWithValue("@mvarNgayBatDau", mvarNgayBatDau)
        cmd.Parameters.AddWithValue("@mvarNgayKetThuc", mvarNgayKetThuc)
        cmd.Parameters.AddWithValue("@mvarAdvanceFuntion", mvarAdvanceFuntion)

        Dim myTrans As SqlTransaction
        Try
            myTrans = MyBase.DBWork.BeginTransaction
            cmd.Transaction = myTrans
            cmd.ExecuteNonQuery()
            ' The new key is read from the output parameter after execution and before commit.
            ' After a successful insert, ID is non-zero and the next Save becomes an update.
            If mvarID = 0 Then
                mvarID = cmd.Parameters("@mvarID").Value
            End If
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' After a commit or a rollback the transaction's Connection is Nothing, and this check
            ' uses that to avoid rolling back a finished transaction. The method then returns
            ' False by default.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New System.Data.OleDb.OleDbCommand()
        If mvarID = 0 Then
            cmd.CommandText = MyBase.TableName & "_Insert"
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.CommandText = MyBase.TableName & "_Update"
        End If
        cmd.Connection = MyBase.ACCWork
        cmd.CommandType = Data.CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        cmd.Parameters.AddWithValue("@mvarMa", mvarMa)
        cmd.Parameters.AddWithValue("@mvarTen", mvarTen)
        cmd.Parameters.AddWithValue("@mvarTenNN", mvarTenNN)
        cmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        cmd.Parameters.AddWithValue("@mvarIsDeleted", mvarIsDeleted)
        cmd.Parameters.AddWithValue("@mvarCreateDate", mvarCreateDate)
        cmd.Parameters.AddWithValue("@mvarUserID", mvarUserID)
        cmd.Parameters.AddWithValue("@mvarAutoID", mvarAutoID)
        cmd.Parameters.AddWithValue("@mvarNgayBatDau", mvarNgayBatDau)
        cmd.Parameters.AddWithValue("@mvarNgayKetThuc", mvarNgayKetThuc)
        cmd.Parameters.AddWithValue("@mvarAdvanceFuntion", mvarAdvanceFuntion)

        Try
            cmd.ExecuteNonQuery()
            ' The insert has no output parameter, so the new key is fetched with SELECT @@IDENTITY
            ' on the same connection right after the insert.
            If mvarID = 0 Then
                Dim cmdID As New System.Data.OleDb.OleDbCommand
                cmdID.Connection = MyBase.ACCWork
                cmdID.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cmdID.ExecuteScalar
                    cmdID = Nothing
                Catch ex As Exception
                    cmdID = Nothing
                    ' If the key cannot be read, the row is already inserted but ID stays 0, and
                    ' the method returns False.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function


    ''' <summary>
    ''' Returns a shallow clone with ID 0 and, when IsSave is set, saves it at once as a new row
    ''' through the SqlClient or OleDb Save. The clone shares the same ColHotels collection object
    ''' and keeps the original GUID. On an exception the message is shown and Nothing is returned.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As ZENNOLIX_DATA_KhachHang_Cls
        Try
            Copy = New ZENNOLIX_DATA_KhachHang_Cls
            ' The instance built on the line before runs the constructor and so increments
            ' mvarCount, then the clone replaces it; MemberwiseClone runs no constructor.
            Copy = CType(Me.MemberwiseClone(), ZENNOLIX_DATA_KhachHang_Cls)
            ' The clone takes the current shared count as its number. For example, with four
            ' objects already created, the discarded New makes the count 5 and the clone reads 5.
            Copy.mvarCountMe = mvarCount
            ' ID 0 makes the following Save insert rather than update.
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes by ID through TableName_Delete. An object never saved (ID 0) counts as already
    ''' deleted and returns True. A failure shows the message and returns False by default.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlCommand()
        If mvarID = 0 Then
            Return True
        End If
        cmd = New SqlCommand()
        cmd.CommandText = MyBase.TableName & "_Delete"
        cmd.Connection = MyBase.DBWork
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' OleDb counterpart on ACCWork; IsAccess only selects the overload.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New Data.OleDb.OleDbCommand()
        If mvarID = 0 Then
            Return True
        End If
        cmd = New Data.OleDb.OleDbCommand()
        cmd.CommandText = MyBase.TableName & "_Delete"
        cmd.Connection = MyBase.ACCWork
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' Calls TableName_Delete_ByParent with this object's GUID, not its ID. The ID 0 guard still
    ''' applies, so an unsaved object sends nothing to the database.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim cmd As New SqlCommand()
        If mvarID = 0 Then
            Return True
        End If
        cmd = New SqlCommand()
        cmd.CommandText = MyBase.TableName & "_Delete_ByParent"
        cmd.Connection = MyBase.DBWork
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' OleDb counterpart of DeleteByParent on ACCWork.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New Data.OleDb.OleDbCommand()
        If mvarID = 0 Then
            Return True
        End If
        cmd = New Data.OleDb.OleDbCommand()
        cmd.CommandText = MyBase.TableName & "_Delete_ByParent"
        cmd.Connection = MyBase.ACCWork
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' Trimmed Ten is the display text, for example when the object itself is added to a list or
    ''' combo box.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.mvarTen.Trim
    End Function


    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Child collection that the constructors create empty and GetObject refills after every load.
    ''' Save and Delete do not touch it.
    ''' </summary>
    Private mvarColHotels As ZENNOLIX_DATA_KhachSan_Coll
    Public Property ColHotels() As ZENNOLIX_DATA_KhachSan_Coll
        Get
            Return mvarColHotels
        End Get
        Set(ByVal value As ZENNOLIX_DATA_KhachSan_Coll)
            mvarColHotels = value
        End Set
    End Property
    Private mvarAdvanceFuntion As Integer
    Public Property AdvanceFuntion() As Integer
        Get
            Return mvarAdvanceFuntion
        End Get
        Set(ByVal Value As Integer)
            mvarAdvanceFuntion = Value
        End Set
    End Property

    ''' <summary>
    ''' 0 means not yet stored: Save inserts, and Delete and DeleteByParent return True without a
    ''' database call.
    ''' </summary>
    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Private mvarGUID As System.Guid
    Public Property GUID() As System.Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarGUID = Value
        End Set
    End Property
    Private mvarMa As String
    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Private mvarTen As String
    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    Private mvarTenNN As String
    Public Property TenNN() As String
        Get
            Return mvarTenNN
        End Get
        Set(ByVal Value As String)
            mvarTenNN = Value
        End Set
    End Property
    Private mvarGhiChu As String
    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Private mvarIsDeleted As Boolean
    Public Property IsDeleted() As Boolean
        Get
            Return mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mvarIsDeleted = Value
        End Set
    End Property
    Private mvarCreateDate As System.DateTime
    Public Property CreateDate() As System.DateTime
        Get
            Return mvarCreateDate
        End Get
        Set(ByVal Value As System.DateTime)
            mvarCreateDate = Value
        End Set
    End Property
    Private mvarUserID As System.Guid
    Public Property UserID() As System.Guid
        Get
            Return mvarUserID
        End Get
        Set(ByVal Value As System.Guid)
            mvarUserID = Value
        End Set
    End Property
    Private mvarAutoID As Integer
    Public Property AutoID() As Integer
        Get
            Return mvarAutoID
        End Get
        Set(ByVal Value As Integer)
            mvarAutoID = Value
        End Set
    End Property
    Private mvarNgayBatDau As System.DateTime
    Public Property NgayBatDau() As System.DateTime
        Get
            Return mvarNgayBatDau
        End Get
        Set(ByVal Value As System.DateTime)
            mvarNgayBatDau = Value
        End Set
    End Property
    Private mvarNgayKetThuc As System.DateTime
    Public Property NgayKetThuc() As System.DateTime
        Get
            Return mvarNgayKetThuc
        End Get
        Set(ByVal Value As System.DateTime)
            mvarNgayKetThuc = Value
        End Set
    End Property

End Class
