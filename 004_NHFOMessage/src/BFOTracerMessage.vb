Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' One trace: a note or task left on a stay, a guest or a reservation, for a department or from
''' one user to another, with its dates and status. Saved through TableName &amp; "_Insert" (the new
''' ID comes back) or "_Update", deleted through "_Delete"; the (True) overloads do the same on
''' ACCWork.
''' </summary>
Public Class BFOTracerMessage
    Inherits BNHBaseDataClass
    ''' <summary>A task for a department over DateFrom..DateTo, or a message to a person.</summary>
    Public Enum TypeTracer
        Tracer = 0
        Message = 1
    End Enum
    ''' <summary>
    ''' Zero means the trace has not been saved yet, so SaveWith inserts it. After a successful
    ''' insert, this holds the ID the procedure returned.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarParentMe As Integer
    ''' <summary>
    ''' An unset Date (Nothing) is sent as NULL by SaveWith. ShowToListView formats it as is, so an
    ''' unset date shows as 01/01/0001 00:00.
    ''' </summary>
    Private mvarNgayThang As Date
    Private mvarIDFrom As Integer
    Private mvarIDTo As Integer
    Private mvarInHouse As Integer
    Private mvarGuest As Integer
    Private mvarReservation As Integer
    Private mvarMessageSubject As String = ""
    Private mvarMessage As String = ""
    Private mvarComment As String = ""
    ''' <summary>
    ''' Sent to the procedure as its integer value. ShowToListView shows it through ToString, which
    ''' gives the member's name.
    ''' </summary>
    Private mvarStatus As BFOMessage.TypeStatusMessage
    Private mvarFlagType As TypeTracer
    Private mvarDateFrom As Date
    Private mvarDateTo As Date
    Private mvarDepartment As String = ""
    Private mvarNguoiGui As String = ""
    Private mvarNgayNhan As Date
    Private mvarNguoiNhan As String = ""
    ''' <summary>
    ''' In the list, GuestName and FistName are joined by one space and trimmed. For example,
    ''' "Smith" and "" become "Smith ", which trims to "Smith".
    ''' </summary>
    Private mvarGuestName As String = ""
    Private mvarFistName As String = ""
    Private mvarRoomNo As String = ""
    ''' <summary>
    ''' ReportFileName is not among the values SaveWith sends, so it is never stored.
    ''' </summary>
    Private mvarReportFileName As String = ""

    Public Sub New()
        MyBase.New()
        ' Every procedure name is built from this prefix. For example, saving a new trace calls
        ' "DATA_FOTracerMessage_Insert".
        TableName = "DATA_FOTracerMessage"
    End Sub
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
    Public Property ParentMe() As Integer
        Get
            ParentMe = mvarParentMe
        End Get
        Set(ByVal Value As Integer)
            mvarParentMe = Value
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
    Public Property IDFrom() As Integer
        Get
            IDFrom = mvarIDFrom
        End Get
        Set(ByVal Value As Integer)
            mvarIDFrom = Value
        End Set
    End Property
    Public Property IDTo() As Integer
        Get
            IDTo = mvarIDTo
        End Get
        Set(ByVal Value As Integer)
            mvarIDTo = Value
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
    Public Property Guest() As Integer
        Get
            Guest = mvarGuest
        End Get
        Set(ByVal Value As Integer)
            mvarGuest = Value
        End Set
    End Property
    Public Property Reservation() As Integer
        Get
            Reservation = mvarReservation
        End Get
        Set(ByVal Value As Integer)
            mvarReservation = Value
        End Set
    End Property
    Public Property MessageSubject() As String
        Get
            MessageSubject = mvarMessageSubject
        End Get
        Set(ByVal Value As String)
            mvarMessageSubject = Value
        End Set
    End Property
    Public Property Message() As String
        Get
            Message = mvarMessage
        End Get
        Set(ByVal Value As String)
            mvarMessage = Value
        End Set
    End Property
    Public Property Comment() As String
        Get
            Comment = mvarComment
        End Get
        Set(ByVal Value As String)
            mvarComment = Value
        End Set
    End Property
    Public Property Status() As BFOMessage.TypeStatusMessage
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As BFOMessage.TypeStatusMessage)
            mvarStatus = Value
        End Set
    End Property
    Public Property FlagType() As TypeTracer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As TypeTracer)
            mvarFlagType = Value
        End Set
    End Property
    Public Property DateFrom() As Date
        Get
            DateFrom = mvarDateFrom
        End Get
        Set(ByVal Value As Date)
            mvarDateFrom = Value
        End Set
    End Property
    Public Property DateTo() As Date
        Get
            DateTo = mvarDateTo
        End Get
        Set(ByVal Value As Date)
            mvarDateTo = Value
        End Set
    End Property
    Public Property Department() As String
        Get
            Department = mvarDepartment
        End Get
        Set(ByVal Value As String)
            mvarDepartment = Value
        End Set
    End Property
    Public Property NguoiGui() As String
        Get
            NguoiGui = mvarNguoiGui
        End Get
        Set(ByVal Value As String)
            mvarNguoiGui = Value
        End Set
    End Property
    Public Property NgayNhan() As Date
        Get
            NgayNhan = mvarNgayNhan
        End Get
        Set(ByVal Value As Date)
            mvarNgayNhan = Value
        End Set
    End Property
    Public Property NguoiNhan() As String
        Get
            NguoiNhan = mvarNguoiNhan
        End Get
        Set(ByVal Value As String)
            mvarNguoiNhan = Value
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
    Public Property FistName() As String
        Get
            FistName = mvarFistName
        End Get
        Set(ByVal Value As String)
            mvarFistName = Value
        End Set
    End Property
    Public Property RoomNo() As String
        Get
            RoomNo = mvarRoomNo
        End Get
        Set(ByVal Value As String)
            mvarRoomNo = Value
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
    Public Overloads Overrides Function Save() As Boolean
        ' Each call builds a fresh SqlCommand, so parameters never pile up between saves.
        Return SaveWith(New SqlCommand(), DBWork)
    End Function
    ''' <summary>
    ''' The IsAccess value is never read or changed. Any call of this overload goes to ACCWork
    ''' through an OleDbCommand.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Return SaveWith(New OleDbCommand(), ACCWork)
    End Function
    ''' <summary>
    ''' cmd and Conn are typed Object and are used late bound. The same body therefore serves both
    ''' SqlCommand and OleDbCommand, which share CommandText, Connection, CommandType and
    ''' Parameters.AddWithValue. If anything throws, the result stays False.
    ''' </summary>
    Private Function SaveWith(ByVal cmd As Object, ByVal Conn As Object) As Boolean
        Try
            ' The ID picks the procedure. An ID of 0 gives "DATA_FOTracerMessage_Insert", and an
            ' ID of 57 gives "DATA_FOTracerMessage_Update".
            cmd.CommandText = TableName & IIf(mvarID = 0, "_Insert", "_Update")
            cmd.Connection = Conn
            cmd.CommandType = CommandType.StoredProcedure
            ' On insert, @mvarID is marked Output so the procedure can hand back the new key. On
            ' update, it is an input that names the row to change.
            cmd.Parameters.AddWithValue("@mvarID", mvarID).Direction = IIf(mvarID = 0, ParameterDirection.Output, ParameterDirection.Input)
            ' The OLE DB provider matches stored-procedure parameters by position, not by name. On
            ' the ACCWork path, the order of these AddWithValue calls must therefore match the
            ' procedure's parameter order.
            cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
            cmd.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
            ' An unset date is stored as NULL; the loaders read NULL back as an unset date.
            cmd.Parameters.AddWithValue("@mvarNgayThang", IIf(mvarNgayThang = Nothing, DBNull.Value, mvarNgayThang))
            cmd.Parameters.AddWithValue("@mvarIDFrom", mvarIDFrom)
            cmd.Parameters.AddWithValue("@mvarIDTo", mvarIDTo)
            cmd.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
            cmd.Parameters.AddWithValue("@mvarGuest", mvarGuest)
            cmd.Parameters.AddWithValue("@mvarReservation", mvarReservation)
            cmd.Parameters.AddWithValue("@mvarMessageSubject", mvarMessageSubject)
            cmd.Parameters.AddWithValue("@mvarMessage", mvarMessage)
            cmd.Parameters.AddWithValue("@mvarComment", mvarComment)
            ' Both enums go to the database as plain integers.
            cmd.Parameters.AddWithValue("@mvarStatus", CInt(mvarStatus))
            cmd.Parameters.AddWithValue("@mvarFlagType", CInt(mvarFlagType))
            cmd.Parameters.AddWithValue("@mvarDateFrom", IIf(mvarDateFrom = Nothing, DBNull.Value, mvarDateFrom))
            cmd.Parameters.AddWithValue("@mvarDateTo", IIf(mvarDateTo = Nothing, DBNull.Value, mvarDateTo))
            cmd.Parameters.AddWithValue("@mvarDepartment", mvarDepartment)
            cmd.Parameters.AddWithValue("@mvarNguoiGui", mvarNguoiGui)
            cmd.Parameters.AddWithValue("@mvarNgayNhan", IIf(mvarNgayNhan = Nothing, DBNull.Value, mvarNgayNhan))
            cmd.Parameters.AddWithValue("@mvarNguoiNhan", mvarNguoiNhan)
            cmd.Parameters.AddWithValue("@mvarGuestName", mvarGuestName)
            cmd.Parameters.AddWithValue("@mvarFistName", mvarFistName)
            cmd.Parameters.AddWithValue("@mvarRoomNo", mvarRoomNo)
            cmd.ExecuteNonQuery()
            ' For an insert, this reads back the output value. For an update, it reads back the
            ' same ID that was sent.
            mvarID = CInt(cmd.Parameters.Item("@mvarID").Value)
            SaveWith = True
        Catch ex As Exception
            ' The message box uses the base class's Title. The function then returns False,
            ' because SaveWith was never set.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overloads Overrides Function Delete() As Boolean
        ' Like Save, each call uses a new command on DBWork.
        Return DeleteWith(New SqlCommand(), DBWork)
    End Function
    ''' <summary>
    ''' IsAccess is ignored here as well, so this overload always deletes through ACCWork.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Return DeleteWith(New OleDbCommand(), ACCWork)
    End Function
    Private Function DeleteWith(ByVal cmd As Object, ByVal Conn As Object) As Boolean
        Try
            ' Only the ID is passed. An ID of 0 is sent unchanged, with no check beforehand.
            cmd.CommandText = TableName & "_Delete"
            cmd.Connection = Conn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.ExecuteNonQuery()
            DeleteWith = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The subject, as ShowToComboBox lists the trace.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' A trace with an empty subject shows as a blank entry.
        Return mvarMessageSubject
    End Function
    ''' <summary>
    ''' Appends a row: date, room, guest, subject, message, department, status, one text a column,
    ''' as many as the list has columns. The row's Tag is this object.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Try
            ' The texts are kept in column order. The date uses day/month/year with 24-hour time,
            ' so 5 March at 14:07 shows as "05/03/yyyy 14:07".
            Dim sText() As String = {Format(mvarNgayThang, "dd/MM/yyyy HH:mm"), mvarRoomNo, Trim(mvarGuestName & " " & mvarFistName), mvarMessageSubject, mvarMessage, mvarDepartment, mvarStatus.ToString()}
            Dim lvItem As ListViewItem = Lv.Items.Add(sText(0))
            ' The first text fills the item itself, so j starts at 1. With 5 columns, j runs 1 to
            ' 4 and adds room, guest, subject and message. With 1 column, no subitem is added.
            ' With 10 columns, j stops at 6, the last text.
            For j As Integer = 1 To Math.Min(Lv.Columns.Count, sText.Length) - 1
                lvItem.SubItems.Add(sText(j))
            Next
            ' Keeping the object in Tag lets the caller get the trace back from a selected row.
            lvItem.Tag = Me
            ShowToListView = True
        Catch ex As Exception
            ' The function returns False after the message, since ShowToListView was never set.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
