''' <summary>
''' One goods item of the set menu of a banquet event (Parent = the event's goods item).
''' Procedures TableName_Load/_Insert/_Update/_Delete; _Insert returns the new key in @mvarID.
''' </summary>
Public Class DATA_FOSetMenu_Cls
    Inherits BLData60.BNHBaseDataClass
    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property
    Private mvarParent As Integer
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal value As Integer)
            mvarParent = value
        End Set
    End Property
    ''' <summary>
    ''' Passed through unchanged. Nothing in this class generates a GUID, so an unset value is saved
    ''' as Guid.Empty.
    ''' </summary>
    Private mvarParentGUID As System.Guid
    Public Property ParentGUID() As System.Guid
        Get
            Return mvarParentGUID
        End Get
        Set(ByVal value As System.Guid)
            mvarParentGUID = value
        End Set
    End Property
    ''' <summary>
    ''' Key of the goods item, which CreatObjectHangHoaFromIDChild loads into
    ''' mvarObejctSetmenuChils. That object is neither filled by Load or GetObject nor sent by Save,
    ''' so it stays Nothing until assigned.
    ''' </summary>
    Private mvarIDChild As Integer
    Public Property IDChild() As Integer
        Get
            Return mvarIDChild
        End Get
        Set(ByVal value As Integer)
            mvarIDChild = value
        End Set
    End Property
    ''' <summary>
    ''' Saved as set; GetObject maps a NULL column to Guid.Empty.
    ''' </summary>
    Private mvarGUIDChild As System.Guid
    Public Property GUIDChild() As System.Guid
        Get
            Return mvarGUIDChild
        End Get
        Set(ByVal value As System.Guid)
            mvarGUIDChild = value
        End Set
    End Property
    ''' <summary>
    ''' Not read or written by any procedure call in this class.
    ''' </summary>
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
    ''' Reads one row by position: 0 ID, 1 Parent, 2 ParentGUID, 3 IDChild, 4 GUIDChild.
    ''' </summary>
    Friend Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        ' The reader must be on a row with these five columns in this order. Each IIf result is
        ' converted to the field's type, with NULL giving 0 or Guid.Empty.
        Try
            mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
            mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
            mvarParentGUID = IIf(myReader.IsDBNull(2), Guid.Empty, myReader.GetValue(2))
            mvarIDChild = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
            mvarGUIDChild = IIf(myReader.IsDBNull(4), Guid.Empty, myReader.GetValue(4))
            Return True
        Catch ex As Exception
            ' After the message the function returns False by default. Fields set before the error
            ' keep their new values.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Load() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Try
            myCom.CommandText = TableName + "_Load"
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            ' ID must be set before Load. With no row returned, Load stays False and the fields
            ' are untouched.
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myReader = myCom.ExecuteReader
            If myReader.Read Then Load = GetObject(myReader)
            myReader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Inserts when ID = 0 (the new key comes back in @mvarID), else updates, in one SqlTransaction.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Dim myTrans As SqlClient.SqlTransaction = Nothing
        Try
            ' DBWork must already be open for BeginTransaction. The procedure call and the
            ' read-back of the key share this transaction.
            myTrans = DBWork.BeginTransaction
            myCom.Connection = DBWork
            myCom.Transaction = myTrans
            myCom.CommandType = CommandType.StoredProcedure
            myCom.CommandText = TableName + IIf(mvarID = 0, "_Insert", "_Update")
            myCom.Parameters.AddWithValue("@mvarParent", mvarParent)
            myCom.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
            myCom.Parameters.AddWithValue("@mvarIDChild", mvarIDChild)
            myCom.Parameters.AddWithValue("@mvarGUIDChild", mvarGUIDChild)
            Dim pID As SqlClient.SqlParameter = myCom.Parameters.AddWithValue("@mvarID", mvarID)
            ' Example: a new line with ID 0 runs DATA_FOSetMenu_Insert with @mvarID as
            ' InputOutput. The value the procedure writes becomes mvarID, so a second Save runs
            ' DATA_FOSetMenu_Update with @mvarID as input only.
            pID.Direction = IIf(mvarID = 0, ParameterDirection.InputOutput, ParameterDirection.Input)
            myCom.ExecuteNonQuery()
            If mvarID = 0 Then mvarID = pID.Value
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Nothing only when BeginTransaction failed. Otherwise the statement is rolled back
            ' and False is returned.
            If myTrans IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete() As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Try
            ' Deletes by ID alone, with no transaction; True only says the procedure raised no
            ' error.
            myCom.CommandText = TableName + "_Delete"
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            myCom.Parameters.AddWithValue("@mvarID", mvarID)
            myCom.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The goods item of this menu line (filled by the caller or by the collection's
    ''' CreatObjectHangHoaFromIDChild).
    ''' </summary>
    Public mvarObejctSetmenuChils As BLKVatTu60.BLVatTu1
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOSetMenu"
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        ' Lets the collection pass its own TableName, so items loaded by LoadAllSetMenu use its
        ' procedure prefix.
        TableName = Table
    End Sub
End Class
