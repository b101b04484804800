''' <summary>
''' The guests of one reservation (DATA_FOGuest rows with that Parent), keyed by their order.
''' </summary>
Public Class BFOColGuest
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keys are 0, 1, 2… in order of Add or load. A guest whose Load fails takes no key, so the
    ''' keys stay contiguous.
    ''' </summary>
    Dim mCol As New SortedList()
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' TableName_Load_ByParent gives the guest IDs (column 0); each guest is loaded by its own Load.
    ''' </summary>
    Public Function LoadByParent(ByVal nParent As Integer) As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Dim mArr As New ArrayList
        Try
            myCom.CommandText = TableName + "_Load_ByParent"
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            myCom.Parameters.AddWithValue("@mvarParent", nParent)
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            ' The IDs are collected first and the reader is closed before any guest loads. Each
            ' guest's Load runs its own command on the same connection, which cannot run it while
            ' this reader is open.
            Do While myReader.Read
                mArr.Add(myReader.GetValue(0))
            Loop
            myReader.Close()
            For Each nID As Object In mArr
                Dim mObj As New BFOGuest
                ' Each guest uses this collection's TableName, so its Load calls the "_Load"
                ' procedure under that prefix.
                mObj.TableName = TableName
                mObj.DBWork = DBWork
                mObj.ID = nID
                If mObj.Load() Then mCol.Add(mCol.Count, mObj)
            Next
            ' Appends without clearing first. On error the message box is shown and the result
            ' stays False.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub Add(ByVal mObj As BFOGuest)
        mCol.Add(mCol.Count, mObj)
    End Sub
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOGuest"
    End Sub
End Class
