Imports System.Data.SqlClient

''' <summary>
''' The statistic accounts (DMUC_CHTaiKhoanThongKe_Cls), keyed by count. LoadAll reads them all
''' (TableName &amp; "_Load_All").
''' </summary>
Public Class DMUC_CHTaiKhoanThongKe_COLL
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        TableName = DMUC_CHTaiKhoanThongKe_Cls.TABLE_NAME
    End Sub

    Public Sub Add(ByRef mObj As DMUC_CHTaiKhoanThongKe_Cls)
        mCol.Add(mCol.Count, mObj)
    End Sub

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DMUC_CHTaiKhoanThongKe_Cls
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

    ''' <summary>Fills the combo with the accounts; each shows its name (Ten).</summary>
    Public Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
        cbShow.Items.Clear()
        For Each mObj As DMUC_CHTaiKhoanThongKe_Cls In mCol.Values
            cbShow.Items.Add(mObj)
        Next
        Return True
    End Function

    ''' <summary>The kind of object the list holds.</summary>
    Protected Overridable Function NewObject() As DMUC_CHTaiKhoanThongKe_Cls
        Return New DMUC_CHTaiKhoanThongKe_Cls(TableName)
    End Function

    ''' <summary>Appends every account; prg (a progress bar, unused here) may be Nothing.</summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & "_Load_All", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            Dim rs As SqlDataReader = cmd.ExecuteReader
            While rs.Read
                Dim mObj As DMUC_CHTaiKhoanThongKe_Cls = NewObject()
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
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
End Class

''' <summary>
''' The outlet accounts as the night-audit methods take them; FilterByMa finds a (child) account by code.
''' </summary>
Public Class BFOColTaiKhoanThongKe
    Inherits DMUC_CHTaiKhoanThongKe_COLL

    Protected Overrides Function NewObject() As DMUC_CHTaiKhoanThongKe_Cls
        Return New BFOTaiKhoanThongKe
    End Function

    ''' <summary>The account whose Ma is sMa, or Nothing.</summary>
    Public Function FilterByMa(ByVal sMa As String) As BFOTaiKhoanThongKe
        For Each mObj As BFOTaiKhoanThongKe In Me
            If mObj.Ma = sMa Then Return mObj
        Next
        Return Nothing
    End Function
End Class
