Imports System.Data.SqlClient

''' <summary>
''' One material of the MELREMEX accounting system as the hotel database shows it (MELREMEX_VIEW_DM_NVL):
''' its code ma_vt, name ten_vt, unit dvt and stock account tk_vt. Procedure MELREMEX_VIEW_DM_NVL_Load_All
''' reads columns 0 ID, 1 GUID, 2 ma_vt, 3 ten_vt, 4 dvt, 5 tk_vt.
''' </summary>
Public Class MELREMEX_VIEW_DM_NVL
    ''' <summary>
    ''' Taken from column 0 without a DBNull check, so a null ID makes TakeRecord throw and LoadAll
    ''' stop with its error message.
    ''' </summary>
    Private mvarID As Integer
    ''' <summary>
    ''' A null GUID column leaves this field as Guid.Empty.
    ''' </summary>
    Private mvarGUID As Guid
    Private mvarma_vt As String = ""
    Private mvarten_vt As String = ""
    Private mvardvt As String = ""
    Private mvartk_vt As String = ""

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property GUID() As Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
        End Set
    End Property

    Public Property ma_vt() As String
        Get
            Return mvarma_vt
        End Get
        Set(ByVal Value As String)
            mvarma_vt = Value
        End Set
    End Property

    Public Property ten_vt() As String
        Get
            Return mvarten_vt
        End Get
        Set(ByVal Value As String)
            mvarten_vt = Value
        End Set
    End Property

    Public Property dvt() As String
        Get
            Return mvardvt
        End Get
        Set(ByVal Value As String)
            mvardvt = Value
        End Set
    End Property

    Public Property tk_vt() As String
        Get
            Return mvartk_vt
        End Get
        Set(ByVal Value As String)
            mvartk_vt = Value
        End Set
    End Property

    ''' <summary>
    ''' Columns are read by position, so the view must return them as 0 ID, 1 GUID, 2 ma_vt, 3
    ''' ten_vt, 4 dvt, 5 tk_vt; any null text column becomes empty text.
    ''' </summary>
    Friend Sub TakeRecord(ByVal rs As IDataRecord)
        mvarID = rs.GetValue(0)
        mvarGUID = IIf(rs.IsDBNull(1), Guid.Empty, rs.GetValue(1))
        mvarma_vt = IIf(rs.IsDBNull(2), "", rs.GetValue(2))
        mvarten_vt = IIf(rs.IsDBNull(3), "", rs.GetValue(3))
        mvardvt = IIf(rs.IsDBNull(4), "", rs.GetValue(4))
        mvartk_vt = IIf(rs.IsDBNull(5), "", rs.GetValue(5))
    End Sub

    ''' <summary>
    ''' Code and name joined by " - ", so a material with ma_vt "A1" and ten_vt "Sugar" shows as "A1
    ''' - Sugar".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarma_vt & " - " & mvarten_vt
    End Function
End Class

''' <summary>The MELREMEX materials, keyed by count.</summary>
Public Class MELREMEX_VIEW_DM_NVL_COLL
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Keys are the count at the time of each Add, so they run 0, 1, 2 in load order; since only
    ''' Add and Clear change the list, Count is always the next unused key, and Item expects that
    ''' Integer position.
    ''' </summary>
    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        ' Fixes the procedure LoadAll calls to "MELREMEX_VIEW_DM_NVL_Load_All".
        TableName = "MELREMEX_VIEW_DM_NVL"
    End Sub

    Public Sub Add(ByRef mObj As MELREMEX_VIEW_DM_NVL)
        mCol.Add(mCol.Count, mObj)
    End Sub

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As MELREMEX_VIEW_DM_NVL
        Get
            Return mCol(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>Appends every material; prg (a progress bar, unused here) may be Nothing.</summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        ' Rows are appended to whatever the list already holds, so calling this twice duplicates
        ' every material unless RemoveAll runs first.
        Try
            Dim cmd As New SqlCommand(TableName & "_Load_All", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            Dim rs As SqlDataReader = cmd.ExecuteReader
            While rs.Read
                Dim mObj As New MELREMEX_VIEW_DM_NVL
                mObj.TakeRecord(rs)
                Add(mObj)
            End While
            rs.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>The material whose code is sMa (case and spaces ignored), or Nothing.</summary>
    Public Function FindByMa_vt(ByVal sMa As String) As MELREMEX_VIEW_DM_NVL
        For Each mObj As MELREMEX_VIEW_DM_NVL In mCol.Values
            ' A linear scan whose first match wins; both codes are trimmed and compared ordinally
            ' ignoring case, so " a1 " matches "A1". Trim turns a Nothing sMa into empty text,
            ' which matches only materials with an empty code.
            If String.Equals(mObj.ma_vt.Trim, Trim(sMa), StringComparison.OrdinalIgnoreCase) Then Return mObj
        Next
        Return Nothing
    End Function
End Class
