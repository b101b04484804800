''' <summary>
''' Goods chosen as the set menu of a banquet event.
''' Items are keyed by their order of addition (SortedList keyed by count).
''' </summary>
Public Class DATA_FOSetMenu_Coll
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keys are the count before each Add, 0, 1, 2…, so Values keep insertion order, which both
    ''' loops in this class follow.
    ''' </summary>
    Dim mCol As New SortedList()
    Dim mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Public Sub Add(ByRef mObj As DATA_FOSetMenu_Cls)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' For Each yields the menu lines themselves, not key/value pairs.
        Return mCol.Values.GetEnumerator
    End Function
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOSetMenu"
    End Sub
    ''' <summary>
    ''' Loads the rows of TableName_Load_ByParent for nParent (reader columns as the item's GetObject reads them).
    ''' </summary>
    Public Function LoadAllSetMenu(ByVal nParent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim mObj As DATA_FOSetMenu_Cls
        Try
            ' Appends to the existing items. The result of each GetObject is not checked, so a row
            ' that fails to read is still added.
            cmd.CommandText = TableName & "_Load_ByParent"
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarParent", nParent)
            myReader = cmd.ExecuteReader
            Do While myReader.Read
                ' Each line takes the collection's TableName, connection, DataIOMethod and Title,
                ' so its Save and Delete use the same table and connection.
                mObj = New DATA_FOSetMenu_Cls(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.GetObject(myReader)
                Add(mObj)
            Loop
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads the goods item (BLVatTu1, by IDChild) of every menu line.
    ''' </summary>
    Public Function CreatObjectHangHoaFromIDChild() As Boolean
        Try
            For Each mObj As DATA_FOSetMenu_Cls In mCol.Values
                ' A new goods object is made on every call, replacing any earlier one. An IDChild
                ' of 0, as a NULL column reads, is loaded as ID 0 as well.
                mObj.mvarObejctSetmenuChils = New BLKVatTu60.BLVatTu1
                mObj.mvarObejctSetmenuChils.DBWork = DBWork
                mObj.mvarObejctSetmenuChils.ID = mObj.IDChild
                ' The result of Load is not checked, so every line gets an object whether or not
                ' its goods row was found. An exception stops the loop and returns False, leaving
                ' later lines unchanged.
                mObj.mvarObejctSetmenuChils.Load()
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
