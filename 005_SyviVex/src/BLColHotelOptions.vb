''' <summary>
''' The hotel options (table DMUC_CHHotelOptions), in ID order: Item(n) is the option at position
''' n, which is option ID n + 1 of SOLVIZASystemConstDefine.SystemOptions (Item(4) = LTSP,
''' Item(21) = TimeToChangePMHousekeeping, Item(56) = TimeToCheckOut).
''' </summary>
Public Class BLColHotelOptions
    Inherits BLData60.BNHBaseDataClass

    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_CHHotelOptions"
    End Sub

    ''' <summary>The option at position nPos (0 = the first ID); Nothing when there is none.</summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BLHotelOptions
        Get
            Return mCol.Item(nPos)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Reads every option on DBWork, ordered by ID (TableName &amp; "_Load_All": 0 ID, 1 Ten, 2 GiaTri).
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim sqlCmd As New SqlCommand, sqlRs As SqlDataReader, mObj As BLHotelOptions
        Try
            mCol.Clear()
            sqlCmd.CommandText = TableName & "_Load_All"
            sqlCmd.Connection = DBWork
            sqlCmd.CommandType = CommandType.StoredProcedure
            sqlRs = sqlCmd.ExecuteReader()
            While sqlRs.Read
                mObj = New BLHotelOptions
                mObj.ID = IIf(sqlRs.IsDBNull(0), 0, sqlRs.GetValue(0))
                mObj.Ten = IIf(sqlRs.IsDBNull(1), "", sqlRs.GetValue(1))
                mObj.GiaTri = IIf(sqlRs.IsDBNull(2), "", sqlRs.GetValue(2))
                mCol.Add(mCol.Count, mObj)
            End While
            sqlRs.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class

''' <summary>
''' One hotel option: its ID (SOLVIZASystemConstDefine.SystemOptions), name and value as text.
''' </summary>
Public Class BLHotelOptions
    Private mvarID As Integer
    Private mvarTen As String = ""
    Private mvarGiaTri As String = ""

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal value As String)
            mvarTen = value
        End Set
    End Property

    Public Property GiaTri() As String
        Get
            GiaTri = mvarGiaTri
        End Get
        Set(ByVal value As String)
            mvarGiaTri = value
        End Set
    End Property
End Class
