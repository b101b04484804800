' Holds one reservation-type record (ID, Ten, IsConfirm, Ma) and moves it to and from the database
' through stored procedures. Each procedure name is the inherited TableName plus a suffix such as
' _Load, _Insert or _Delete. Each operation has a SQL Server form on DBWork and an OleDb form on
' ACCWork; the overload taking IsAccess picks the OleDb form. Both load paths hand their reader to
' GetObject, which copies the first row into the fields and closes the reader. Save chooses insert
' or update by whether ID is 0, and errors are shown in a message box instead of being rethrown.
Imports BLData60
Imports System.Data.OleDb
Public Class DMUC_FOReservationType_Cls
    Inherits BNHBaseDataClass


    ''' <summary>
    ''' Shared by all instances and raised by each constructor, so it equals the number of objects
    ''' constructed so far.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Ordinal of this instance, copied from mvarCount at construction; the third object built gets
    ''' 3.
    ''' </summary>
    Dim mvarCountMe As Integer
    ''' <summary>
    ''' Returns this instance's ordinal, not the total number of instances.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    '---------------------------------------------------------------
    'Mục đích: Đây là bảng danh mục loại reservation type (phục vụ cho report FO)
    'Tác dụng: tạo giá trị default cho report FO cho nhanh
    '---------------------------------------------------------------
    Private mvarIsSpyAction As Boolean = True 'local copy
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property

    Private mvarReportFileName As String 'local copy
    ''' <summary>
    ''' Filled from the collection's ReportFileName when DMUC_FOReservationType_Ctrl.InputData
    ''' creates a new object.
    ''' </summary>
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property

    ''' <summary>
    ''' An ID of 0 means the record is not stored yet: Save inserts it and Delete skips the
    ''' database.
    ''' </summary>
    Private mvarID As Integer 'local copy
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Private mvarTen As String = ""  'local copy
    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal value As String)
            mvarTen = value
        End Set
    End Property
    Private mvarIsConfirm As Boolean  'local copy
    Public Property IsConfirm() As Boolean

        Get
            IsConfirm = mvarIsConfirm
        End Get
        Set(ByVal value As Boolean)
            mvarIsConfirm = value
        End Set
    End Property
    Private mvarMa As String = "" 'local copy
    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal value As String)
            mvarMa = value
        End Set
    End Property




    ''' <summary>
    ''' Copies at most one row into the fields. It returns True even when there is no row, and in
    ''' that case the fields keep their earlier values.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then

                ' The column order is fixed as 0 ID, 1 Ten, 2 IsConfirm, 3 Ma, and a NULL becomes
                ' 0, an empty string or False. IIf evaluates both branches, so GetValue still runs
                ' on a NULL column, but that result is discarded.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarTen = IIf(myReader.IsDBNull(1), "", myReader.GetValue(1))
                mvarIsConfirm = IIf(myReader.IsDBNull(2), False, myReader.GetValue(2))
                mvarMa = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
            End If
            ' The reader is closed here rather than by the caller, so the Load methods can drop
            ' their reference right after this returns.
            myReader.Close()
            GetObject = True
        Catch ex As Exception
            ' The reader is closed on the error path as well, and the function returns its default
            ' False, which makes the calling Load return False.
            myReader.Close()
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' SqlDataReader form with the same column mapping and closing rules as the OleDb overload.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then


                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarTen = IIf(myReader.IsDBNull(1), "", myReader.GetValue(1))
                mvarIsConfirm = IIf(myReader.IsDBNull(2), False, myReader.GetValue(2))
                mvarMa = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
            End If
            myReader.Close()
            GetObject = True
        Catch ex As Exception
            myReader.Close()
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the row whose key is the current ID, so ID must be set before the call. An ID with
    ''' no matching row leaves the object unchanged, yet Load still returns True.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            Dim mySP As String
            mySP = TableName & "_Load"
            myCommand.CommandText = mySP
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader
            myReader = myCommand.ExecuteReader()
            ' A failed copy returns False at once; a failure in ExecuteReader is caught below and
            ' also yields False.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
            Exit Function
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' OleDb form of Load, run against ACCWork with the same procedure name and the same ID
    ''' argument.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        Try
            Dim mySP As String
            mySP = TableName & "_Load"
            myCommand.CommandText = mySP
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks the record up by Ma instead of ID, so Ma must be set first. A found row overwrites ID
    ''' and every other field.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            Dim mySP As String
            mySP = TableName & "_Load_ByMa"
            myCommand.CommandText = mySP
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            myCommand = Nothing
            LoadByMa = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadByMa on ACCWork, passing Ma as its only argument.
    ''' </summary>
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        Try
            Dim mySP As String
            mySP = TableName & "_Load_ByMa"
            myCommand.CommandText = mySP
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvar", mvarMa)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader, True) Then Return False
            myCommand = Nothing
            LoadByMa = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Writes the fields through _Insert or _Update inside a local transaction and returns True
    ''' only after the commit succeeds.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        ' When ID is 0, @mvarID is an output parameter that the insert procedure fills with the
        ' new key. Any other ID is passed as input so _Update can find the row.
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        ' These three parameters follow @mvarID in both branches, so the insert and update
        ' procedures receive the same parameter list.
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarIsConfirm", mvarIsConfirm)
        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        Dim myTrans As SqlClient.SqlTransaction
        Try
            'Begin Trans
            myTrans = DBWork.BeginTransaction
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command's Transaction is set.
            myCommand.Transaction = myTrans
            'Process
            myCommand.ExecuteNonQuery()

            'Commit Trans
            myTrans.Commit()
            If mvarID = 0 Then
                ' The output value is read after Commit, so a failed commit leaves ID at 0.
                mvarID = myCommand.Parameters("@mvarID").Value
            End If
            Save = True
        Catch ex As Exception
            ' A transaction's Connection becomes Nothing once it is committed or rolled back, so
            ' only a still-open transaction is rolled back. The Nothing test covers a failure in
            ' BeginTransaction itself.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        ' OleDb binds parameters by position, so an update sends ID ahead of Ten, IsConfirm and
        ' Ma, while an insert sends only those three.
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarIsConfirm", mvarIsConfirm)
        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        Try
            myCommand.ExecuteNonQuery()
            ' @@IDENTITY is per connection, so it must run on ACCWork straight after the insert.
            ' If it fails, the row is already inserted, ID stays 0, and Save returns False.
            If mvarID = 0 Then 'Try get new ID
                Dim cm As New OleDbCommand
                cm.Connection = ACCWork
                cm.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cm.ExecuteScalar
                    cm = Nothing
                Catch ex As Exception
                    cm = Nothing
                    System.Windows.Forms.MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Return False
                End Try
                'End try get new ID
            End If

            Save = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Each new instance takes the next ordinal and uses TABLE_ReservType as its table name.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        Me.TableName = TABLE_ReservType
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        Me.TableName = TABLE_ReservType
        ' This replaces the default name at once, so every procedure called becomes Table plus its
        ' suffix, for example Table & "_Load".
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Returns a field-by-field duplicate with ID cleared. When IsSave is True, the duplicate is
    ''' saved as a new row on SQL Server or, when IsAccess is True, on Access.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DMUC_FOReservationType_Cls
        Try
            Copy = New DMUC_FOReservationType_Cls
            ' MemberwiseClone makes a shallow copy of every field, including TableName and the
            ' connection references. The instance built just before is discarded, but its
            ' constructor has already advanced mvarCount.
            Copy = CType(Me.MemberwiseClone(), DMUC_FOReservationType_Cls)
            ' If mvarCount was 5 before Copy, the discarded constructor raises it to 6, and the
            ' copy reports a Count of 6.
            Copy.mvarCountMe = mvarCount
            ' Clearing ID makes the following Save insert a new row instead of updating the
            ' source's row.
            Copy.ID = 0
            If IsSave Then
                If IsAccess = False Then
                    Copy.Save()
                Else

                    Copy.Save(True)
                End If
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        ' An unsaved object has no row, so the delete succeeds without touching the database. A
        ' database error returns the default False.
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New SqlClient.SqlCommand
            myCommand.CommandText = TableName & "_Delete"
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                myCommand.ExecuteNonQuery()
                Delete = True
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try
            myCommand = Nothing
        End If

    End Function

    ''' <summary>
    ''' OleDb form of Delete on ACCWork, with the same rule that an ID of 0 returns True without a
    ''' call.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New OleDbCommand
            myCommand.CommandText = TableName & "_Delete"
            myCommand.Connection = ACCWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                myCommand.ExecuteNonQuery()
                Delete = True
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                Delete = False
            End Try
            myCommand = Nothing
        End If

    End Function
    ''' <summary>
    ''' Runs _Delete_ByParent with Ten as the key, not ID, so it affects whatever rows the procedure
    ''' matches by Ten. ID only decides whether the call is made, and 0 returns True.
    ''' </summary>
    Public Function DeleteByParent() As Boolean

        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New SqlClient.SqlCommand
            myCommand.CommandText = TableName & "_Delete_ByParent"
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
            Try
                myCommand.ExecuteNonQuery()
                DeleteByParent = True
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try
            myCommand = Nothing
        End If

    End Function

    ''' <summary>
    ''' OleDb form of DeleteByParent on ACCWork. It also passes Ten and treats an ID of 0 as success
    ''' without calling the database.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then
            DeleteByParent = True
        Else
            myCommand = New OleDbCommand
            myCommand.CommandText = TableName & "_Delete_ByParent"
            myCommand.Connection = ACCWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
            Try
                myCommand.ExecuteNonQuery()
                DeleteByParent = True
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                DeleteByParent = False
            End Try

            myCommand = Nothing
        End If

    End Function

    ''' <summary>
    ''' The object's text form is its Ten without surrounding spaces; a Ten of " VIP " gives "VIP".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.mvarTen.Trim
    End Function
End Class
