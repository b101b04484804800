' Holds one flight-information record and moves it to and from either a SQL Server database or an
' Access database. The record is made of the arrival and departure flight strings, their dates, a
' remark and a parent key. Every database call is a stored procedure whose name is TableName plus
' a suffix. Each data operation has two overloads: the parameterless one runs on the SqlClient
' connection DBWork, and the one taking IsAccess runs on the OleDb connection ACCWork. ID links
' them: Load reads the row for the current ID, Save inserts when ID is 0 and keeps the new key,
' and otherwise it updates that row. Failures caught in each Try are shown in a message box
' captioned with Title, not rethrown.
Option Compare Text
Imports BLData60

''' <summary>
''' Relies on inherited members: TableName builds every procedure name, DBWork and ACCWork are the
''' connections handed to the commands, and Title captions every error box.
''' </summary>
Public Class BFOFlyInformation : Inherits BNHBaseDataClass
#Region " Declare class's variables "
    ''' <summary>
    ''' Counts how many instances have been built in the process; only the two constructors touch
    ''' it, each adding one.
    ''' </summary>
    Private Shared mintCount As Integer
    Private mvarReportFileName As String
#End Region ' Declare class's variables 

#Region " Windows Form Designer generated code "

    Dim WithEvents cmdOK As Button
    Dim WithEvents cmdCancel As Button
    Dim WithEvents cmdNone As Button
    Dim WithEvents cmdPrint As Button

    Dim WithEvents txtFlyArrival As TextBox
    Dim WithEvents txtArrival As TextBox
    Dim WithEvents txtFlyDeparture As TextBox
    Dim WithEvents txtDeparture As TextBox
    Dim WithEvents txtRemark As TextBox
    Dim WithEvents txtArrivalTime As TextBox
    Dim WithEvents txtDepartureTime As TextBox
#End Region ' Windows Form Designer generated code 

    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarFlyArrival As String = ""
    ''' <summary>
    ''' BNH_MIN_DATE stands for "no date" here; Load also puts it in place of a NULL date column, so
    ''' callers should test against it rather than against Nothing.
    ''' </summary>
    Private mvarArrival As Date = BNH_MIN_DATE
    Private mvarFlyDeparture As String = ""
    Private mvarDeparture As Date = BNH_MIN_DATE
    Private mvarRemark As String = ""

    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Public ReadOnly Property Active() As Boolean
        Get
            ' Nothing else sets the result, so it stays False unless a flight string has text
            ' after trimming; for example, FlyArrival "  " with FlyDeparture "" gives False.
            If mvarFlyArrival.Trim <> "" Or mvarFlyDeparture.Trim <> "" Then Active = True
        End Get
    End Property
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
    Public Property FlyArrival() As String
        Get
            FlyArrival = mvarFlyArrival
        End Get
        Set(ByVal Value As String)
            mvarFlyArrival = Value
        End Set
    End Property
    Public Property Arrival() As Date
        Get
            Arrival = mvarArrival
        End Get
        Set(ByVal Value As Date)
            mvarArrival = Value
        End Set
    End Property
    Public Property FlyDeparture() As String
        Get
            FlyDeparture = mvarFlyDeparture
        End Get
        Set(ByVal Value As String)
            mvarFlyDeparture = Value
        End Set
    End Property
    Public Property Departure() As Date
        Get
            Departure = mvarDeparture
        End Get
        Set(ByVal Value As Date)
            mvarDeparture = Value
        End Set
    End Property
    Public Property Remark() As String
        Get
            Remark = mvarRemark
        End Get
        Set(ByVal Value As String)
            mvarRemark = Value
        End Set
    End Property
#Region " Methods & Functions "
#Region " WORK WITH SQL DATABASE AND ACCESS DATABASE "
    ''' <summary>
    ''' ID must be set before calling, since it is the only parameter passed to the _Load procedure.
    ''' If no row comes back, every field keeps its current value and the result is still True.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim mSQLCommand As New SqlClient.SqlCommand
        Dim mvarSQLCommand As String
        Dim rData As SqlClient.SqlDataReader = Nothing
        Try
            mvarSQLCommand = TableName + "_Load"
            mSQLCommand.CommandText = mvarSQLCommand
            mSQLCommand.Connection = DBWork
            mSQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mSQLCommand.CommandType = CommandType.StoredProcedure
            rData = mSQLCommand.ExecuteReader()
            If rData.Read Then
                ' Columns are read by position: 0 ID, 1 Parent, 2 FlyArrival, 3 Arrival, 4
                ' FlyDeparture, 5 Departure, 6 Remark. A NULL becomes 0, "" or BNH_MIN_DATE. IIf
                ' evaluates both branches, which does no harm here, because GetValue on a NULL
                ' column returns DBNull instead of throwing.
                mvarID = IIf(rData.IsDBNull(0), 0, rData.GetValue(0))
                mvarParent = IIf(rData.IsDBNull(1), 0, rData.GetValue(1))
                mvarFlyArrival = IIf(rData.IsDBNull(2), "", rData.GetValue(2))
                mvarArrival = IIf(rData.IsDBNull(3), BNH_MIN_DATE, rData.GetValue(3))
                mvarFlyDeparture = IIf(rData.IsDBNull(4), "", rData.GetValue(4))
                mvarDeparture = IIf(rData.IsDBNull(5), BNH_MIN_DATE, rData.GetValue(5))
                mvarRemark = IIf(rData.IsDBNull(6), "", rData.GetValue(6))
            End If
            rData.Close()
            mSQLCommand = Nothing
            Load = True
        Catch ex As Exception
            ' The reader may still be open if a conversion failed partway through the row, so it
            ' is closed before the error is reported.
            If rData IsNot Nothing AndAlso Not rData.IsClosed Then rData.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' IsAccess is never read; passing any value only selects this OleDb overload, and the same
    ''' holds for the Save, Delete and DeleteByParent overloads.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mSQLCommand As New OleDb.OleDbCommand
        Dim mvarSQLCommand As String
        Dim rData As OleDb.OleDbDataReader = Nothing
        Try
            mvarSQLCommand = TableName + "_Load"
            mSQLCommand.CommandText = mvarSQLCommand
            mSQLCommand.Connection = ACCWork
            mSQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mSQLCommand.CommandType = CommandType.StoredProcedure
            rData = mSQLCommand.ExecuteReader()
            If rData.Read Then
                mvarID = IIf(rData.IsDBNull(0), 0, rData.GetValue(0))
                mvarParent = IIf(rData.IsDBNull(1), 0, rData.GetValue(1))
                mvarFlyArrival = IIf(rData.IsDBNull(2), "", rData.GetValue(2))
                mvarArrival = IIf(rData.IsDBNull(3), BNH_MIN_DATE, rData.GetValue(3))
                mvarFlyDeparture = IIf(rData.IsDBNull(4), "", rData.GetValue(4))
                mvarDeparture = IIf(rData.IsDBNull(5), BNH_MIN_DATE, rData.GetValue(5))
                mvarRemark = IIf(rData.IsDBNull(6), "", rData.GetValue(6))
            End If
            rData.Close()
            mSQLCommand = Nothing
            Load = True
        Catch ex As Exception
            If rData IsNot Nothing AndAlso Not rData.IsClosed Then rData.Close()
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Dim mSQLCommand As New SqlClient.SqlCommand
        ' ID 0 means the record has never been stored, so _Insert is called and @mvarID is marked
        ' Output to receive the key the procedure creates.
        If mvarID = 0 Then
            mSQLCommand.CommandText = TableName + "_Insert"
            mSQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mSQLCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            mSQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mSQLCommand.CommandText = TableName + "_Update"
        End If

        mSQLCommand.Connection = DBWork
        mSQLCommand.CommandType = CommandType.StoredProcedure
        mSQLCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        mSQLCommand.Parameters.AddWithValue("@mvarFlyArrival", mvarFlyArrival)
        mSQLCommand.Parameters.AddWithValue("@mvarArrival", mvarArrival)
        mSQLCommand.Parameters.AddWithValue("@mvarFlyDeparture", mvarFlyDeparture)
        mSQLCommand.Parameters.AddWithValue("@mvarDeparture", mvarDeparture)
        mSQLCommand.Parameters.AddWithValue("@mvarRemark", mvarRemark)

        Try
            mSQLCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                ' Copies the generated key back, so a second Save on the same object calls _Update
                ' instead of inserting again.
                mvarID = mSQLCommand.Parameters("@mvarID").Value
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mSQLCommand = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mSQLCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            mSQLCommand.CommandText = TableName + "_Insert"
        Else
            mSQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mSQLCommand.CommandText = TableName + "_Update"
        End If
        mSQLCommand.Connection = ACCWork
        mSQLCommand.CommandType = CommandType.StoredProcedure
        mSQLCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        mSQLCommand.Parameters.AddWithValue("@mvarFlyArrival", mvarFlyArrival)
        mSQLCommand.Parameters.AddWithValue("@mvarArrival", mvarArrival)
        mSQLCommand.Parameters.AddWithValue("@mvarFlyDeparture", mvarFlyDeparture)
        mSQLCommand.Parameters.AddWithValue("@mvarDeparture", mvarDeparture)
        mSQLCommand.Parameters.AddWithValue("@mvarRemark", mvarRemark)
        Try
            mSQLCommand.ExecuteNonQuery()
            ' @@IDENTITY is read on the same connection straight after the insert, so it returns
            ' the key that insert just created. A failure here is reported, and Save returns False
            ' with ID left at 0.
            If mvarID = 0 Then
                Dim cmd As New OleDb.OleDbCommand
                cmd.Connection = ACCWork
                cmd.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cmd.ExecuteScalar()
                    cmd = Nothing
                Catch ex As Exception
                    cmd = Nothing
                    MessageBox.Show(ex.Message.ToString + "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mSQLCommand = Nothing ' Release the object... 
    End Function
    ''' <summary>
    ''' The sender is used late-bound, so each wired control must expose Text. Once any of the five
    ''' boxes holds non-blank text, cmdOK is enabled; clearing the text later does not disable it
    ''' again. txtArrivalTime and txtDepartureTime are not wired to any of these handlers.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As EventArgs) Handles txtFlyArrival.TextChanged, txtArrival.TextChanged, txtFlyDeparture.TextChanged, txtDeparture.TextChanged, txtRemark.TextChanged
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFlyArrival.KeyDown, txtArrival.KeyDown, txtFlyDeparture.KeyDown, txtDeparture.KeyDown, txtRemark.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is turned into Tab, so pressing Enter moves focus to the next control in tab
            ' order.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFlyArrival.GotFocus, txtArrival.GotFocus, txtFlyDeparture.GotFocus, txtDeparture.GotFocus, txtRemark.GotFocus
        ' Read-only boxes keep their colour; editable ones turn yellow while focused and back to
        ' white when focus leaves.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFlyArrival.LostFocus, txtArrival.LostFocus, txtFlyDeparture.LostFocus, txtDeparture.LostFocus, txtRemark.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub
#End Region ' WORK WITH SQL DATABASE AND ACCESS DATABASE
    Public Sub New()
        MyBase.New()
        mintCount += 1
        TableName = "DATA_FOFlyInformation"
    End Sub
    ''' <summary>
    ''' The table name chosen here changes every procedure name; for example, Table "X" makes Load
    ''' call X_Load and Save call X_Insert or X_Update.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount += 1
        TableName = Table
    End Sub
    ''' <summary>
    ''' Returns a new object with the same connections, settings and field values, but with ID 0. If
    ''' IsSave is set, that copy is inserted as a new row through the SQL or Access path chosen by
    ''' IsAccess. The Save result is not checked: a failed insert shows its own message, and the
    ''' copy is still returned with ID 0.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOFlyInformation
        Try
            Copy = New BFOFlyInformation(TableName)
            Copy.DBWork = DBWork
            Copy.ACCWork = ACCWork
            Copy.DataIOMethod = DataIOMethod
            Copy.Title = Title
            Copy.Parent = mvarParent
            Copy.FlyArrival = mvarFlyArrival
            Copy.Arrival = mvarArrival
            Copy.FlyDeparture = mvarFlyDeparture
            Copy.Departure = mvarDeparture
            Copy.Remark = mvarRemark
            Copy.ReportFileName = mvarReportFileName
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete() As Boolean
        Dim mSQLCommand As New SqlClient.SqlCommand(), mvarSQLCommand As String
        ' An ID of 0 was never stored, so there is nothing to remove and the call counts as
        ' success without touching the database.
        If mvarID = 0 Then Return True

        mSQLCommand = New SqlClient.SqlCommand
        mvarSQLCommand = TableName + "_Delete"
        mSQLCommand.CommandText = mvarSQLCommand
        mSQLCommand.Connection = DBWork
        mSQLCommand.CommandType = CommandType.StoredProcedure
        mSQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            mSQLCommand.ExecuteNonQuery()
            ' If the procedure fails, Delete is never assigned, so the message is shown and the
            ' Boolean default False is returned.
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            mSQLCommand = Nothing ' Release the object... 
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mSQLCommand As New OleDb.OleDbCommand(), mvarSQLCommand As String
        If mvarID = 0 Then Return True

        mSQLCommand = New OleDb.OleDbCommand()
        mvarSQLCommand = TableName + "_Delete"
        mSQLCommand.CommandText = mvarSQLCommand
        mSQLCommand.Connection = ACCWork
        mSQLCommand.CommandType = CommandType.StoredProcedure
        mSQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            mSQLCommand.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        Finally
            mSQLCommand = Nothing ' Release the object... 
        End Try
    End Function
    ''' <summary>
    ''' Removes all rows that share this record's Parent through _Delete_ByParent. This record's own
    ''' ID is not used. A Parent of 0 returns True without any database call, and a failure returns
    ''' the default False.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        If mvarParent = 0 Then Return True
        Dim mSQLCommand = New SqlClient.SqlCommand
        Dim mvarSQLCommand As String

        mSQLCommand = New SqlClient.SqlCommand
        mvarSQLCommand = TableName + "_Delete_ByParent"
        mSQLCommand.CommandText = mvarSQLCommand
        mSQLCommand.Connection = DBWork
        mSQLCommand.CommandType = CommandType.StoredProcedure
        mSQLCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            mSQLCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            mSQLCommand = Nothing
        End Try
    End Function
    ''' <summary>
    ''' This is the Access counterpart of DeleteByParent; it runs the same _Delete_ByParent
    ''' procedure on ACCWork and explicitly returns False when the call fails.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        If mvarParent = 0 Then Return True
        Dim mACCCommand = New OleDb.OleDbCommand, mvarSQLCommand As String

        mACCCommand = New OleDb.OleDbCommand
        mvarSQLCommand = TableName + "_Delete_ByParent"
        mACCCommand.CommandText = mvarSQLCommand
        mACCCommand.Connection = ACCWork
        mACCCommand.CommandType = CommandType.StoredProcedure
        mACCCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            mACCCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        Finally
            mACCCommand = Nothing
        End Try
    End Function
#End Region ' Methods & Functions 
End Class
