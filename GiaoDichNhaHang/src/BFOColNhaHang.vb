''' <summary>
''' One restaurant (outlet) of the hotel, from DMUC_NHNhaHang.
''' </summary>
Public Class BFONhaHang
    Inherits BLData60.BNHBaseDataClass

    Private mvarID As Integer
    Private mvarTen As String = ""

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mvarTen
    End Function
End Class

''' <summary>
''' The restaurants the bill dialog offers, held in a SortedList keyed by count.
''' </summary>
Public Class BFOColNhaHang
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_NHNhaHang"
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Reads every restaurant (ID, Ten) through TableName &amp; "_Load_All" on DBWork.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand(TableName & "_Load_All", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            Dim rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
            While rd.Read()
                Dim mObj As New BFONhaHang
                mObj.ID = rd.GetValue(0)
                mObj.Ten = IIf(rd.IsDBNull(1), "", rd.GetValue(1))
                mCol.Add(mCol.Count, mObj)
            End While
            rd.Close()
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
