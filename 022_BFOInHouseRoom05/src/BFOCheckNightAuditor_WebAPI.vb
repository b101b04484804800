' Holds one night-audit record from DATA_FONightAuditor and fills it from SQL Server in several
' ways: the last run by a stored procedure, the earliest successful date, the highest ID, a given
' date with success status, or the current ID. Each loader builds a SqlCommand on the inherited
' DBWork connection, runs it, and hands the reader to the SqlDataReader overload of GetObject.
' GetObject copies the first row by column position into the private fields, closes the reader,
' and then loads the linked user on the same connection. Most loaders show an exception in a
' message box and return False. A query that finds no row still returns True and leaves the fields
' as they were.
Imports BLData60
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BNH_SECURYTY05
Public Class BFOCheckNightAuditor_WebAPI
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Stored as an integer in column 8. The value 0 marks a successful run, and LoadFirstNightRun
    ''' and LoadByNgayThang filter on it.
    ''' </summary>
    Enum TypeStatusNight
        Success = 0
        Failed = 1
    End Enum
    ''' <summary>
    ''' Shared by all instances and increased by each constructor, so it holds the number of objects
    ''' built so far in the process.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Sequence number of this instance, read through Count: the third object constructed gets 3.
    ''' </summary>
    Private mvarCountMe As Integer
    Private mvarIsSpyAction As Boolean = True
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property

    Dim mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Both date bounds start at BNH_MIN_DATE and are filled only from columns 10 and 11 of a
    ''' loaded row.
    ''' </summary>
    Dim mvarTuNgay As Date = BNH_MIN_DATE
    Public Property TuNgay() As Date
        Get
            Return mvarTuNgay
        End Get
        Set(ByVal value As Date)
            mvarTuNgay = value
        End Set
    End Property
    Dim mvarDenNgay As Date = BNH_MIN_DATE
    Public Property DenNgay() As Date
        Get
            Return mvarDenNgay
        End Get
        Set(ByVal value As Date)
            mvarDenNgay = value
        End Set
    End Property

    Dim mvarID As Integer
    Dim mvarParent As Integer
    ''' <summary>
    ''' Created with the object so GetObject can set its ID and load it. Replacing it through
    ''' NguoiDung changes which object later loads fill.
    ''' </summary>
    Dim mvarNguoiDung As BSNguoiDung = New BSNguoiDung
    Dim mvarNgayThang As Date = BNH_MIN_DATE
    Dim mvarBatDau As Date = BNH_MIN_DATE
    Dim mvarKetThuc As Date = BNH_MIN_DATE

    Dim mvarServerName As String = ""
    Dim mvarRermark As String = ""
    ''' <summary>
    ''' Starts as Success, because that enum member is 0, the default integer value.
    ''' </summary>
    Dim mvarStatus As TypeStatusNight
    Dim mvarFlagType As Integer
    Public Property ID() As Integer
        Get

            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value

        End Set
    End Property
    Public Property Parent() As Integer
        Get

            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value

        End Set
    End Property
    Public Property NguoiDung() As BSNguoiDung
        Get

            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value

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
    Public Property BatDau() As Date
        Get

            BatDau = mvarBatDau
        End Get
        Set(ByVal Value As Date)
            mvarBatDau = Value

        End Set
    End Property
    Public Property KetThuc() As Date
        Get

            KetThuc = mvarKetThuc
        End Get
        Set(ByVal Value As Date)
            mvarKetThuc = Value

        End Set
    End Property

    Public Property ServerName() As String
        Get

            ServerName = mvarServerName
        End Get
        Set(ByVal Value As String)
            mvarServerName = Value

        End Set
    End Property
    Public Property Rermark() As String
        Get
            Rermark = mvarRermark
        End Get
        Set(ByVal Value As String)
            mvarRermark = Value
        End Set
    End Property
    Public Property Status() As TypeStatusNight
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As TypeStatusNight)
            mvarStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Any value other than Failed shows as Success. This includes numbers outside the enum that
    ''' come from column 8.
    ''' </summary>
    Public ReadOnly Property StatusShow() As String
        Get
            If mvarStatus = TypeStatusNight.Failed Then
                StatusShow = "Failed"
            Else
                StatusShow = "Success"
            End If
        End Get
    End Property

    Public Property FlagType() As Integer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property

    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, _
                               ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarNgayThang = IIf(myReader.IsDBNull(3), BNH_MIN_DATE, myReader.GetValue(3))
                mvarBatDau = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarKetThuc = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarServerName = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarRermark = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarStatus = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarFlagType = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarTuNgay = IIf(myReader.IsDBNull(10), BNH_MIN_DATE, myReader.GetValue(10))
                mvarDenNgay = IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11))
            End If
            myReader.Close()
            'Load user
            mvarNguoiDung.ACCWork = Me.ACCWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load(True)

            Return True
        Catch ex As Exception
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs the last-night-run stored procedure with no parameters, so the procedure alone decides
    ''' which row comes back.
    ''' </summary>
    Public Function LoadLastNightRun() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            Dim mySQL As String
            mySQL = "DATA_FONightAuditor_Load_LastNightRun"
            myCommand.CommandText = mySQL
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlClient.SqlDataReader
            ' The reader stays open until GetObject closes it, on success or on failure.
            myReader = myCommand.ExecuteReader
            ' This returns True even if the procedure returns no row, and False when GetObject
            ' fails. On an exception the message is shown and the
            ' function returns False.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Runs the same procedure as LoadLastNightRun. Here an exception is caught without any
    ''' message, and the function returns False by default.
    ''' </summary>
    Public Function LoadLastNightRun1() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            Dim mySQL As String
            mySQL = "DATA_FONightAuditor_Load_LastNightRun"
            myCommand.CommandText = mySQL
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlClient.SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception

        End Try

    End Function
    Public Function LoadFirstNightRun() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            ' Finds the earliest NgayThang among rows with Status 0, then returns the rows on that
            ' date with Status 0. If several rows share that date, GetObject keeps only the first
            ' one the server returns.
            Dim mySQL As String = "SELECT * FROM DATA_FONightAuditor WHERE NgayThang=(SELECT MIN(NgayThang) FROM DATA_FONightAuditor WHERE STATUS=0) and Status=0"

            myCommand.CommandText = mySQL
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.Text

            Dim myReader As SqlClient.SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Public Function LoadByMaxID() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            ' On an empty table MAX(ID) is NULL, so no row matches and the call returns True with
            ' the fields unchanged.
            Dim mySQL As String = "SELECT * FROM DATA_FONightAuditor WHERE ID=(SELECT MAX(ID) FROM DATA_FONightAuditor)"

            myCommand.CommandText = mySQL
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.Text

            Dim myReader As SqlClient.SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Public Function LoadByNgayThang(ByVal dNgayThang As Date) As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            Dim mySQL As String
            mySQL = "DATA_FONightAuditor_Load_ByNgayThangStatus"
            myCommand.CommandText = mySQL
            myCommand.Connection = Me.DBWork
            ' Status is fixed at 0, so only successful runs on the given date are looked up.
            myCommand.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            myCommand.Parameters.AddWithValue("@mvarStatus", 0)
            myCommand.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlClient.SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Columns are read by position 0 to 11, so SELECT * queries depend on the table's column
    ''' order. IIf evaluates both branches, so GetValue also runs on NULL columns, but the default
    ''' is the value assigned. When Read finds no row, the previous field values stay and the user
    ''' is still reloaded with its current ID.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarNgayThang = IIf(myReader.IsDBNull(3), BNH_MIN_DATE, myReader.GetValue(3))
                mvarBatDau = IIf(myReader.IsDBNull(4), BNH_MIN_DATE, myReader.GetValue(4))
                mvarKetThuc = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                mvarServerName = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarRermark = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarStatus = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarFlagType = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarTuNgay = IIf(myReader.IsDBNull(10), BNH_MIN_DATE, myReader.GetValue(10))
                mvarDenNgay = IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11))
            End If
            ' The reader is closed before the user load because that load is given this same
            ' DBWork connection. A SqlConnection allows only one open reader unless multiple
            ' active result sets are enabled.
            myReader.Close()
            'Load user
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()

            Return True
        Catch ex As Exception
            ' If the failure came before the reader was closed, closing it here frees the
            ' connection for later commands. The function then returns False by default.
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            Dim mySQL As String
            ' The procedure name follows TableName, so after the default constructor it is
            ' DATA_FONightAuditor_Load. ID must be set before calling, because mvarID is the only
            ' parameter passed.
            mySQL = TableName & "_Load"
            myCommand.CommandText = mySQL
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlClient.SqlDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Each construction raises the shared counter and records the new value as this instance's
    ''' Count.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FONightAuditor"
    End Sub

    ''' <summary>
    ''' The table name passed in replaces the default, so Load then calls that table's _Load
    ''' procedure.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FONightAuditor"
        TableName = Table
    End Sub

End Class
