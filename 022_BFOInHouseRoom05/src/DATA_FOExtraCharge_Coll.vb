' Holds extra-charge records in memory in a SortedList, loads them from SQL Server or an OleDb
' source through stored procedures named after TableName, and passes save and delete calls down to
' each record. Every loader reads all rows into a buffer and closes the reader. It then turns each
' positional row into a record with GetObject, and that record takes this collection's connection,
' table name, IO method and title before Add stores it. Lookups and totals walk the records in key
' order. Errors are shown in a message box and not thrown, so a failed function returns False,
' Nothing or 0. Option Compare Text makes the string comparisons here ignore case.
Option Compare Text
Imports System.Data.SqlClient
Imports BLData60
Imports BNH_SECURYTY05
Imports IxdaLio.BHNDefineAccount
Imports NHTransferAccount.Voucher_Cls
Imports NHTransferAccount
Imports NHVoucher
Imports Xceed.Grid


Public Class DATA_FOExtraCharge_Coll
    Inherits BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Keys decide both lookup and enumeration order, because Values come back sorted by key. Keys
    ''' of types that cannot be compared with each other make a later Add fail, so one collection
    ''' should stick to one key type.
    ''' </summary>
    Private mCol As New SortedList
    Dim mvarIsSaveInput As Boolean
    Dim mvarNguoiDung As BSNguoiDung
    Dim mvarReportFileName As String

    Dim mvarTableNameTaiKhoan As String
    Dim mvarTableNameNguoiDung As String

    Property IsSaveInput As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Property NguoiDung As BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal value As BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    ''' <summary>
    ''' When set, this is copied into each record that GetObject builds; while it is Nothing,
    ''' records keep their own value.
    ''' </summary>
    Property ReportFileName As String
        Get
            Return mvarReportFileName
        End Get
        Set(value As String)
            mvarReportFileName = value
        End Set
    End Property
    Property TableNameTaiKhoan As String
        Get
            Return mvarTableNameTaiKhoan
        End Get
        Set(ByVal value As String)
            mvarTableNameTaiKhoan = value
        End Set
    End Property
    Property TableNameNguoiDung As String
        Get
            Return mvarTableNameNguoiDung
        End Get
        Set(ByVal value As String)
            mvarTableNameNguoiDung = value
        End Set
    End Property

    Dim mvarTableNameNguoiDung2 As String
    Property TableNameNguoiDung2 As String
        Get
            Return mvarTableNameNguoiDung2
        End Get
        Set(ByVal value As String)
            mvarTableNameNguoiDung2 = value
        End Set
    End Property
    ''' <summary>
    ''' Keys the record by its own Count value. A duplicate key makes SortedList.Add throw, so the
    ''' record is not stored and only an error box appears. All loaders use this overload.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOExtraCharge_Cls)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The key comes from mCol.Count and not from ColCount, so adding to an empty list gives keys
    ''' 0, 1, 2 in order. After a removal the size can equal a key already in use, and that Add then
    ''' fails.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOExtraCharge_Cls, ByRef ColCount As Integer)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stores under the caller's key, which must not already be in use and must be comparable with
    ''' the keys present.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOExtraCharge_Cls, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keys by record ID; KeyID only picks this overload and its value changes nothing. Two records
    ''' with the same ID cannot both be stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOExtraCharge_Cls, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a record from an OleDb row in the fixed column order ID, Parent, InHouse,
    ''' TaiKhoan.ID, MaTK, TenTK, SoLuong, DonGia, ThanhTien, FlagType, NguoiDung.ID, TGTN,
    ''' NguoiDung2.ID, TGTN2, GhiChu. DBNull becomes 0 or an empty string, and a null TGTN or TGTN2
    ''' becomes 0 where the SQL version uses Date.MinValue. ColDetails and the _Old fields are not
    ''' filled. The record comes back through ByRef mObj.
    ''' </summary>
    Private Function GetObject(ByRef mObj As DATA_FOExtraCharge_Cls, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New DATA_FOExtraCharge_Cls
            mObj.ACCWork = Me.ACCWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then mObj.ReportFileName = ReportFileName
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.InHouse = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.TaiKhoan.ID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.MaTK = IIf(Not IsDBNull(mRow(4)), mRow(4), "")
            mObj.TenTK = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.SoLuong = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.DonGia = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.ThanhTien = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)

            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)

            mObj.NguoiDung2.ID = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.TGTN2 = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.GhiChu = IIf(Not IsDBNull(mRow(14)), mRow(14), "")

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds a record from a SQL row whose first 15 columns match the OleDb version, followed by
    ''' NgayThang, KieuNgay, TuNgay, DenNgay and AutoPost. Every procedure feeding it must return
    ''' columns in this order. The record comes back through ByRef mObj, and the function returns
    ''' False after showing any error.
    ''' </summary>
    Private Function GetObject(ByRef mObj As DATA_FOExtraCharge_Cls, ByRef mRow As Object) As Boolean
        Try
            mObj = New DATA_FOExtraCharge_Cls
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then mObj.ReportFileName = ReportFileName
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.InHouse = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.TaiKhoan.ID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.MaTK = IIf(Not IsDBNull(mRow(4)), mRow(4), "")
            mObj.TenTK = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.SoLuong = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.DonGia = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.ThanhTien = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)

            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            ' Null times map to Date.MinValue, so callers can test for that value instead of
            ' DBNull.
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), Date.MinValue)

            mObj.NguoiDung2.ID = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.TGTN2 = IIf(Not IsDBNull(mRow(13)), mRow(13), Date.MinValue)

            mObj.GhiChu = IIf(Not IsDBNull(mRow(14)), mRow(14), "")
            mObj.NgayThang = IIf(Not IsDBNull(mRow(15)), mRow(15), Date.MinValue)
            mObj.KieuNgay = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)
            mObj.TuNgay = IIf(Not IsDBNull(mRow(17)), mRow(17), 0)
            mObj.DenNgay = IIf(Not IsDBNull(mRow(18)), mRow(18), 0)
            mObj.AutoPost = IIf(Not IsDBNull(mRow(19)), mRow(19), False)
            ' Copies of DonGia and SoLuong as loaded; the live fields can change afterward while
            ' these keep the values read from the database.
            mObj.DonGia_Old = mObj.DonGia
            mObj.SoLuong_Old = mObj.SoLuong

            ' Fills ColDetails through LoadByParent with this record's ID on the same DBWork
            ' connection. The loaders have already closed their reader, which a SqlConnection
            ' without MARS needs before it can run another command.
            mObj.ColDetails.DBWork = DBWork
            mObj.ColDetails.LoadByParent(mObj.ID)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads every row from the procedure TableName_Load_All. prg is late bound and only needs
    ''' Maximum and Value; it counts up one per record and is reset to 0 at the end. Existing items
    ''' are not cleared first.
    ''' </summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim SqlStr As String = TableName & "_Load_All"
            Dim cmd As New SqlCommand(SqlStr)
            cmd.CommandText = SqlStr
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader
            dr = cmd.ExecuteReader()
            ' Rows are buffered as object arrays so the reader can close before GetObject runs;
            ' for example, 3 rows give colTemp.Count 3 and prg.Maximum 3.
            Dim colTemp As New ArrayList
            While dr.Read
                Dim rowTemp(dr.FieldCount - 1) As Object
                dr.GetValues(rowTemp)
                colTemp.Add(rowTemp)
                rowTemp = Nothing
            End While
            dr.Close()
            If prg IsNot Nothing Then
                prg.Maximum = colTemp.Count
                prg.Value = 0
            End If

            Dim mObj As DATA_FOExtraCharge_Cls
            Dim mRow As Object
            For Each mRow In colTemp
                GetObject(mObj, mRow)
                Add(mObj)
                If prg IsNot Nothing Then
                    prg.value += 1
                End If
                mObj = Nothing
            Next
            If prg IsNot Nothing Then
                prg.value = 0
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb counterpart over ACCWork with the same procedure name; it builds records with the
    ''' 15-column GetObject and reports no progress.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim SqlStr As String = TableName & "_Load_All"
            Dim cmd As New OleDb.OleDbCommand(SqlStr)
            cmd.CommandText = SqlStr
            cmd.Connection = ACCWork
            cmd.CommandType = CommandType.StoredProcedure
            Dim dr As OleDb.OleDbDataReader
            dr = cmd.ExecuteReader()
            Dim colTemp As New ArrayList
            While dr.Read
                Dim rowTemp(dr.FieldCount - 1) As Object
                dr.GetValues(rowTemp)
                colTemp.Add(rowTemp)
                rowTemp = Nothing
            End While
            dr.Close()
            Dim mObj As DATA_FOExtraCharge_Cls
            Dim mRow As Object
            For Each mRow In colTemp
                GetObject(mObj, mRow, True)
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new collection holding the same record objects, not copies, whose Parent equals
    ''' ParentID; it is empty when nothing matches. That collection keeps the default table name
    ''' DATA_FOExtraCharge and does not take this one's TableName.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As DATA_FOExtraCharge_Coll
        Try
            Dim Result As New DATA_FOExtraCharge_Coll

            For Each mObj As DATA_FOExtraCharge_Cls In mCol.Values
                If mObj.Parent = ParentID Then
                    Result.Add(mObj)
                End If
            Next
            Return Result
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim SqlStr As String = TableName & "_Load_ByParent"
            Dim cmd As New SqlCommand(SqlStr)
            cmd.CommandText = SqlStr
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader
            dr = cmd.ExecuteReader()
            Dim colTemp As New ArrayList
            While dr.Read
                Dim rowTemp(dr.FieldCount - 1) As Object
                dr.GetValues(rowTemp)
                colTemp.Add(rowTemp)
                rowTemp = Nothing
            End While
            dr.Close()

            If prg IsNot Nothing Then
                prg.Maximum = colTemp.Count
                prg.Value = 0
            End If

            Dim mObj As DATA_FOExtraCharge_Cls
            Dim mRow As Object
            For Each mRow In colTemp
                GetObject(mObj, mRow)
                Add(mObj)
                If prg IsNot Nothing Then
                    prg.value += 1
                End If
                mObj = Nothing
            Next

            If prg IsNot Nothing Then
                prg.value = 0
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the first record in key order whose TaiKhoan.Ma matches mObj.Ma, with both sides
    ''' trimmed and case ignored under Option Compare Text; returns Nothing when none match.
    ''' </summary>
    Public Function FindByMaTK(ByRef mObj As NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls) As DATA_FOExtraCharge_Cls
        Try
            Dim objReturn As DATA_FOExtraCharge_Cls
            For Each objReturn In Me
                If objReturn.TaiKhoan.Ma.Trim = mObj.Ma.Trim Then
                    Return objReturn
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Only the stored MaTK is trimmed, so sMa must arrive without surrounding spaces: " A01" never
    ''' matches a stored "A01 ", while "a01" does through the text comparison.
    ''' </summary>
    Public Function FindByMaTK(ByVal sMa As String) As DATA_FOExtraCharge_Cls
        Try
            Dim objReturn As DATA_FOExtraCharge_Cls
            For Each objReturn In Me
                If objReturn.MaTK.Trim = sMa Then
                    Return objReturn
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' mAmount has no type, so it starts as Nothing and each addition is late bound. For ThanhTien
    ''' values 100 and 250 the result is 350, and an empty collection gives CDbl(Nothing), which is
    ''' 0.
    ''' </summary>
    Public Function GetTotalAmount() As Double
        Try
            Dim mAmount
            For Each mObj As DATA_FOExtraCharge_Cls In Me
                mAmount += mObj.ThanhTien
            Next
            Return CDbl(mAmount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Adds up what each record's TotalOfExtraCharrge reports for the d1 to d2 range; an empty
    ''' collection again gives 0.
    ''' </summary>
    Public Function GetTotalAmount(ByVal d1 As DateTime, ByVal d2 As DateTime) As Double
        Try
            Dim mAmount
            For Each mObj As DATA_FOExtraCharge_Cls In Me
                mAmount += mObj.TotalOfExtraCharrge(d1, d2)
            Next
            Return CDbl(mAmount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Adds up the detail totals instead of ThanhTien. Only the SQL GetObject loads ColDetails, so
    ''' records built by the OleDb loaders have had no detail load here.
    ''' </summary>
    Public Function GetTotalAmount_From_Details() As Double
        Try
            Dim mAmount
            For Each mObj As DATA_FOExtraCharge_Cls In Me
                mAmount += mObj.ColDetails.GetTotal
            Next
            Return CDbl(mAmount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByInHouse(ByRef nInHouse As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim SqlStr As String = "DATA_FOExtraCharge_Load_ByInHouse"
            Dim cmd As New SqlCommand(SqlStr)
            cmd.CommandText = SqlStr
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarInHouse", nInHouse)
            cmd.CommandType = CommandType.StoredProcedure
            Dim dr As SqlDataReader
            dr = cmd.ExecuteReader()
            Dim colTemp As New ArrayList
            While dr.Read
                Dim rowTemp(dr.FieldCount - 1) As Object
                dr.GetValues(rowTemp)
                colTemp.Add(rowTemp)
                rowTemp = Nothing
            End While
            dr.Close()

            If prg IsNot Nothing Then
                prg.Maximum = colTemp.Count
                prg.Value = 0
            End If

            Dim mObj As DATA_FOExtraCharge_Cls
            Dim mRow As Object
            For Each mRow In colTemp
                GetObject(mObj, mRow)
                Add(mObj)
                If prg IsNot Nothing Then
                    prg.value += 1
                End If
                mObj = Nothing
            Next

            If prg IsNot Nothing Then
                prg.value = 0
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb counterpart of LoadByParent over ACCWork; it builds 15-column records and reports no
    ''' progress.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Try
            Dim SqlStr As String = TableName & "_Load_ByParent"
            Dim cmd As New OleDb.OleDbCommand(SqlStr)
            cmd.CommandText = SqlStr
            cmd.Connection = ACCWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            Dim dr As OleDb.OleDbDataReader
            dr = cmd.ExecuteReader()
            Dim colTemp As New ArrayList
            While dr.Read
                Dim rowTemp(dr.FieldCount - 1) As Object
                dr.GetValues(rowTemp)
                colTemp.Add(rowTemp)
                rowTemp = Nothing
            End While
            dr.Close()
            Dim mObj As DATA_FOExtraCharge_Cls
            Dim mRow As Object
            For Each mRow In colTemp
                GetObject(mObj, mRow, True)
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes each record whose DataIOMethod is stored procedures or simple commands, then empties
    ''' the list, so records with any other method leave memory without a database delete. If a
    ''' record's Delete throws, the loop stops, RemoveAll is skipped and False is returned.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mDATA As DATA_FOExtraCharge_Cls
            For Each mDATA In mCol.Values
                If mDATA.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.Databases_Stored_Procedures Then
                    mDATA.Delete()
                ElseIf mDATA.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.Simple_Database_Commands Then
                    mDATA.Delete()
                End If
            Next mDATA
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves only the records whose DataIOMethod is one of the two recognised values; the list
    ''' itself stays unchanged.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mDATA As DATA_FOExtraCharge_Cls
            For Each mDATA In mCol.Values
                If mDATA.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.Databases_Stored_Procedures Then
                    mDATA.Save()
                ElseIf mDATA.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.Simple_Database_Commands Then
                    mDATA.Save()
                End If
            Next mDATA
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Key lookup; a missing key gives Nothing, because SortedList returns null instead of
    ''' throwing. An Integer argument binds to the positional overload below, so an integer key has
    ''' to be passed as Object to reach this one.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DATA_FOExtraCharge_Cls
        Get
            Try
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Walks the values in key order and returns the one at zero-based position nPos. With three
    ''' items, 2 returns the last one, and 3 or a negative value returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As DATA_FOExtraCharge_Cls
        Get
            Try
                Dim nCount As Integer
                For Each mObj As DATA_FOExtraCharge_Cls In Me
                    If nCount = nPos Then Return mObj
                    nCount += 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property

    ''' <summary>
    ''' Yields values sorted by key, which is the order every For Each over Me in this class
    ''' follows.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Removes the entry keyed by the record's Count, matching the single-argument Add; SortedList
    ''' ignores a missing key.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOExtraCharge_Cls)
        Try
            mCol.Remove(mObj.Count)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Matches the Add overload that keys by ID.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOExtraCharge_Cls, ByRef KeyID As Boolean)
        Try
            mCol.Remove(mObj.ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes whatever is stored under key ColCount, matching the Add that keys by collection
    ''' size; mObj does not affect the key.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOExtraCharge_Cls, ByRef ColCount As Integer)
        Try
            mCol.Remove(ColCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub New()
        MyBase.new()
        TableName = "DATA_FOExtraCharge"
    End Sub
    ''' <summary>
    ''' The first assignment is replaced at once, so Table becomes the prefix of the procedure names
    ''' used by LoadAll and LoadByParent.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.new()
        TableName = "DATA_FOExtraCharge"
        TableName = Table
    End Sub
    ''' <summary>
    ''' Refills cbShow with the record objects themselves; the text shown comes from each record's
    ''' ToString unless the caller has set DisplayMember.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
        Try
            Dim Item As DATA_FOExtraCharge_Cls
            cbShow.Items.Clear()
            For Each Item In mCol.Values
                cbShow.Items.Add(Item)
                Item = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Linear scan in key order that returns the first record with this ID, or Nothing.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As DATA_FOExtraCharge_Cls
        Try
            Dim objReturn As DATA_FOExtraCharge_Cls
            For Each objReturn In Me
                If objReturn.ID = ID Then
                    Return objReturn
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Clears memory only; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Saves every record through its IsAccess overload, whatever its DataIOMethod.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mDATA As DATA_FOExtraCharge_Cls
            For Each mDATA In Me
                mDATA.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loops over a copy of the values because Remove changes mCol inside the loop, and changing a
    ''' SortedList while enumerating it throws. Remove(mDATA) binds to the overload that takes a
    ''' record and removes key mDATA.Count. Records stored under a different key are deleted in the
    ''' database but stay in the list.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mDATA As DATA_FOExtraCharge_Cls In New ArrayList(mCol.Values)
                mDATA.Delete(IsAccess)
                Remove(mDATA)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
