Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' One connecting-rooms record (DMUC_FOPhong2): the connecting room type, its name and room
''' number, and up to six pairs of room type (RTn) and room number (RNn) that it joins. Saved
''' through TableName &amp; "_Insert" (the new ID comes back) or "_Update".
''' </summary>
Public Class DMUC_FOPhong2_Cls
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Zero until the record is saved. Save then calls the insert procedure and stores the ID it
    ''' returns, so later saves of the same object go to update.
    ''' </summary>
    Private mvarID As Integer
    Private mvarReportFileName As String
    ''' <summary>
    ''' The text fields start as empty strings, so a record saved without setting them sends "" for
    ''' each parameter instead of Nothing.
    ''' </summary>
    Private mvarConnectRType As String = ""
    Private mvarConnectRTypeName As String = ""
    Private mvarConnectRoomNo As String = ""
    Private mvarRT1 As String = ""
    Private mvarRN1 As String = ""
    Private mvarRT2 As String = ""
    Private mvarRN2 As String = ""
    Private mvarRT3 As String = ""
    Private mvarRN3 As String = ""
    Private mvarRT4 As String = ""
    Private mvarRN4 As String = ""
    Private mvarRT5 As String = ""
    Private mvarRN5 As String = ""
    Private mvarRT6 As String = ""
    Private mvarRN6 As String = ""

    ''' <summary>
    ''' TableName is the prefix of the stored procedures, so this default gives DMUC_FOPhong2_Insert
    ''' and DMUC_FOPhong2_Update.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "DMUC_FOPhong2"
    End Sub
    ''' <summary>
    ''' The collection builds its records with its own TableName, so the records it loads save
    ''' through the same procedure prefix it loaded from.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = Table
    End Sub
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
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
    Public Property ConnectRType() As String
        Get
            ConnectRType = mvarConnectRType
        End Get
        Set(ByVal Value As String)
            mvarConnectRType = Value
        End Set
    End Property
    Public Property ConnectRTypeName() As String
        Get
            ConnectRTypeName = mvarConnectRTypeName
        End Get
        Set(ByVal Value As String)
            mvarConnectRTypeName = Value
        End Set
    End Property
    Public Property ConnectRoomNo() As String
        Get
            ConnectRoomNo = mvarConnectRoomNo
        End Get
        Set(ByVal Value As String)
            mvarConnectRoomNo = Value
        End Set
    End Property
    ''' <summary>
    ''' RT1/RN1 through RT6/RN6 are independent properties. Nothing here requires a pair to be
    ''' filled together or in order, and empty pairs are saved as empty strings.
    ''' </summary>
    Public Property RT1() As String
        Get
            RT1 = mvarRT1
        End Get
        Set(ByVal Value As String)
            mvarRT1 = Value
        End Set
    End Property
    Public Property RN1() As String
        Get
            RN1 = mvarRN1
        End Get
        Set(ByVal Value As String)
            mvarRN1 = Value
        End Set
    End Property
    Public Property RT2() As String
        Get
            RT2 = mvarRT2
        End Get
        Set(ByVal Value As String)
            mvarRT2 = Value
        End Set
    End Property
    Public Property RN2() As String
        Get
            RN2 = mvarRN2
        End Get
        Set(ByVal Value As String)
            mvarRN2 = Value
        End Set
    End Property
    Public Property RT3() As String
        Get
            RT3 = mvarRT3
        End Get
        Set(ByVal Value As String)
            mvarRT3 = Value
        End Set
    End Property
    Public Property RN3() As String
        Get
            RN3 = mvarRN3
        End Get
        Set(ByVal Value As String)
            mvarRN3 = Value
        End Set
    End Property
    Public Property RT4() As String
        Get
            RT4 = mvarRT4
        End Get
        Set(ByVal Value As String)
            mvarRT4 = Value
        End Set
    End Property
    Public Property RN4() As String
        Get
            RN4 = mvarRN4
        End Get
        Set(ByVal Value As String)
            mvarRN4 = Value
        End Set
    End Property
    Public Property RT5() As String
        Get
            RT5 = mvarRT5
        End Get
        Set(ByVal Value As String)
            mvarRT5 = Value
        End Set
    End Property
    Public Property RN5() As String
        Get
            RN5 = mvarRN5
        End Get
        Set(ByVal Value As String)
            mvarRN5 = Value
        End Set
    End Property
    Public Property RT6() As String
        Get
            RT6 = mvarRT6
        End Get
        Set(ByVal Value As String)
            mvarRT6 = Value
        End Set
    End Property
    Public Property RN6() As String
        Get
            RN6 = mvarRN6
        End Get
        Set(ByVal Value As String)
            mvarRN6 = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads one row (0 ID, 1 ConnectRType, 2 ConnectRTypeName, 3 ConnectRoomNo, then RT1, RN1 to
    ''' RT6, RN6) into this object; the collection uses it for every row it loads.
    ''' </summary>
    Friend Sub GetObject(ByVal mRow As IDataRecord)
        ' CInt and CStr throw on DBNull, so every one of the sixteen columns must hold a value. A
        ' throw ends the collection's LoadAll with a message and keeps the rows already added.
        mvarID = CInt(mRow(0))
        mvarConnectRType = CStr(mRow(1))
        mvarConnectRTypeName = CStr(mRow(2))
        mvarConnectRoomNo = CStr(mRow(3))
        mvarRT1 = CStr(mRow(4))
        mvarRN1 = CStr(mRow(5))
        mvarRT2 = CStr(mRow(6))
        mvarRN2 = CStr(mRow(7))
        mvarRT3 = CStr(mRow(8))
        mvarRN3 = CStr(mRow(9))
        mvarRT4 = CStr(mRow(10))
        mvarRN4 = CStr(mRow(11))
        mvarRT5 = CStr(mRow(12))
        mvarRN5 = CStr(mRow(13))
        mvarRT6 = CStr(mRow(14))
        mvarRN6 = CStr(mRow(15))
    End Sub
    ''' <summary>
    ''' Returns True only after the procedure ran and the ID was read back. On any error it shows
    ''' the message and returns the default False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            ' With ID 0 and the default table name the command is DMUC_FOPhong2_Insert. With, say,
            ' ID 12 it is DMUC_FOPhong2_Update.
            Dim cmd As New SqlCommand(TableName & IIf(mvarID = 0, "_Insert", "_Update"), DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            ' On insert the ID parameter is an output that the procedure fills with the new key.
            ' On update it is an input that names the row to change.
            cmd.Parameters.AddWithValue("@mvarID", mvarID).Direction = IIf(mvarID = 0, ParameterDirection.Output, ParameterDirection.Input)
            ' Stored-procedure parameters are bound by name, so each name here must match a
            ' parameter of both the insert and the update procedure.
            cmd.Parameters.AddWithValue("@mvarConnectRType", mvarConnectRType)
            cmd.Parameters.AddWithValue("@mvarConnectRTypeName", mvarConnectRTypeName)
            cmd.Parameters.AddWithValue("@mvarConnectRoomNo", mvarConnectRoomNo)
            cmd.Parameters.AddWithValue("@mvarRT1", mvarRT1)
            cmd.Parameters.AddWithValue("@mvarRN1", mvarRN1)
            cmd.Parameters.AddWithValue("@mvarRT2", mvarRT2)
            cmd.Parameters.AddWithValue("@mvarRN2", mvarRN2)
            cmd.Parameters.AddWithValue("@mvarRT3", mvarRT3)
            cmd.Parameters.AddWithValue("@mvarRN3", mvarRN3)
            cmd.Parameters.AddWithValue("@mvarRT4", mvarRT4)
            cmd.Parameters.AddWithValue("@mvarRN4", mvarRN4)
            cmd.Parameters.AddWithValue("@mvarRT5", mvarRT5)
            cmd.Parameters.AddWithValue("@mvarRN5", mvarRN5)
            cmd.Parameters.AddWithValue("@mvarRT6", mvarRT6)
            cmd.Parameters.AddWithValue("@mvarRN6", mvarRN6)
            ' Needs DBWork open. If this call fails, the catch runs and mvarID keeps its old
            ' value.
            cmd.ExecuteNonQuery()
            ' After an insert this picks up the new key, so a second Save on this object updates
            ' the row it just inserted. After an update it reads back the same ID that was sent.
            mvarID = CInt(cmd.Parameters("@mvarID").Value)
            Save = True
        Catch ex As Exception
            ' The message box is titled with the inherited Title. The caller sees only the False
            ' result.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
