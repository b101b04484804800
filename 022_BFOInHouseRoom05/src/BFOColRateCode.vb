' Holds a sorted, keyed set of rate-code objects and fills it from the database through stored
' procedures named from TableName plus a suffix. Each load method first buffers all result rows
' and closes the reader. It then passes each row to GetObject, which builds one rate code, gives
' it and its linked users, details and market the same connection and IO settings, and loads them.
' The result is added under the object's own Count value as key. Save and Delete walk the stored
' objects in key order and call each one's own method. Most methods catch errors and show them in
' a message box, so a failing call returns False or Nothing instead of throwing.
Option Compare Text
Imports BLData60
Imports BNH_SECURYTY05

Public Class BFOColRateCode
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' SortedList keeps entries ordered by key, so enumeration, positional Item and the Find
    ''' methods all follow key order. A duplicate key, or keys that cannot be compared with each
    ''' other (such as an integer next to a string), makes Add throw.
    ''' </summary>
    Private mCol As New SortedList

    Public Property IsSaveInput As Boolean

    Public Property NguoiDung As BSNguoiDung

    ''' <summary>
    ''' Optional table name for the first linked user; when Nothing, GetObject leaves that user's
    ''' own TableName unchanged. The two properties below work the same way for the second user and
    ''' for the rate code details.
    ''' </summary>
    Public Property TableNameNguoiDung As String

    Public Property TableNameNguoiDung2 As String
    Public Property TableNameRateCodeDetails As String
    ''' <summary>
    ''' Keys the entry by the object's Count value. A duplicate key is reported in a message box and
    ''' the object is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFORateCode)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The key is the list's current size, not the ColCount argument. For example, with 3 entries
    ''' the new key is 3. Passing an Integer as the second argument selects this overload.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFORateCode, ByRef ColCount As Integer)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Used when the second argument is neither Integer nor Boolean. The caller supplies the key,
    ''' and it must be comparable with the keys already stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFORateCode, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keys the entry by its database ID. The Boolean value itself is ignored, so passing False
    ''' also keys by ID.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFORateCode, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Function LoadByParent(ByVal nParent As Integer) As BFOColRateCode

    End Function

    ''' <summary>
    ''' Turns one buffered row into a rate code by column position (0 to 16). A DBNull becomes 0, an
    ''' empty string or BNH_MIN_DATE depending on the field. The linked objects are loaded only
    ''' after all fields are copied, because their loads read IDs set here. Returns False after
    ''' showing the error, and mObj is ByRef so the caller receives the new instance.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFORateCode, ByRef mRow As Object) As Boolean
        Try
            mObj = New BFORateCode
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title

            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)

            mObj.Parrent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)

            mObj.Ma = IIf(Not IsDBNull(mRow(2)), mRow(2), "")

            mObj.Ten = IIf(Not IsDBNull(mRow(3)), mRow(3), "")

            mObj.GhiChu = IIf(Not IsDBNull(mRow(4)), mRow(4), "")

            mObj.DiscountFB = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)

            mObj.DiscountLaundry = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)

            mObj.DiscountOther = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)

            mObj.DiscountMinibar = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)

            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)

            mObj.CapDo = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)

            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), BNH_MIN_DATE)

            mObj.NguoiDung2.ID = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)

            mObj.TGTN2 = IIf(Not IsDBNull(mRow(13)), mRow(13), BNH_MIN_DATE)

            mObj.DateFrom = IIf(Not IsDBNull(mRow(14)), mRow(14), BNH_MIN_DATE)

            mObj.DateTo = IIf(Not IsDBNull(mRow(15)), mRow(15), BNH_MIN_DATE)

            mObj.Market.ID = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)

            mObj.NguoiDung.DBWork = DBWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            ' Only override the child's table when one was configured; otherwise it keeps whatever
            ' TableName it already has.
            If Not TableNameNguoiDung Is Nothing Then
                mObj.NguoiDung.TableName = TableNameNguoiDung
            End If
            ' A user ID of 0, which is also the DBNull default, means no linked user, so no
            ' database call is made.
            If mObj.NguoiDung.ID > 0 Then
                mObj.NguoiDung.Load()
            End If
            mObj.NguoiDung2.DBWork = DBWork
            mObj.NguoiDung2.DataIOMethod = DataIOMethod
            If Not TableNameNguoiDung2 Is Nothing Then
                mObj.NguoiDung2.TableName = TableNameNguoiDung2
            End If
            If mObj.NguoiDung2.ID > 0 Then
                mObj.NguoiDung2.Load()
            End If

            mObj.RateCodeDetails.DBWork = DBWork
            mObj.RateCodeDetails.DataIOMethod = DataIOMethod
            If Not TableNameRateCodeDetails Is Nothing Then
                mObj.RateCodeDetails.TableName = TableNameRateCodeDetails
            End If
            ' Details are always loaded, keyed by the ID read from column 0, so each row costs at
            ' least one extra query.
            mObj.RateCodeDetails.LoadByParent(mObj.ID, Nothing)

            mObj.Market.DBWork = DBWork
            mObj.Market.DataIOMethod = DataIOMethod
            If mObj.Market.ID > 0 Then
                mObj.Market.Load()
            End If


            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs TableName_Load_All and appends every row to the current contents without clearing them
    ''' first. prg is late bound: any object with Maximum and Value, such as a ProgressBar, works.
    ''' It is reset to 0 when done.
    ''' </summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Dim mSQL As String
        Dim cmd As New SqlClient.SqlCommand
        Dim mRowsData As SqlClient.SqlDataReader
        Dim mObj As BFORateCode
        Dim mArr As ArrayList
        Dim mRow As Object
        Dim mItem() As Object
        Try

            mSQL = TableName & "_Load_All"
            cmd.CommandText = mSQL
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            ' All rows are copied out and the reader closed before GetObject runs. GetObject's
            ' child loads issue commands on the same DBWork connection, which ADO.NET will not
            ' accept while a data reader is still open on it.
            mRowsData = cmd.ExecuteReader
            mArr = New ArrayList
            Do While mRowsData.Read
                ' A fresh array is allocated per row because mArr stores references. Reusing one
                ' array would make every entry show the last row's values.
                ReDim mItem(mRowsData.FieldCount - 1)
                mRowsData.GetValues(mItem)
                mArr.Add(mItem)
                mItem = Nothing
            Loop
            mRowsData.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mArr.Count
                prg.Value = 0
            End If
            For Each mRow In mArr
                If GetObject(mObj, mRow) Then
                    Add(mObj)
                End If
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByMa(ByRef Ma As String, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mSQL As String
        Dim cmd As New SqlClient.SqlCommand
        Dim mRowsData As SqlClient.SqlDataReader
        Dim mObj As BFORateCode
        Dim mArr As ArrayList
        Dim mRow As Object
        Dim mItem() As Object
        Try

            mSQL = TableName & "_Load_ByMa"
            cmd.CommandText = mSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarMa", Ma)
            cmd.CommandType = CommandType.StoredProcedure
            mRowsData = cmd.ExecuteReader
            mArr = New ArrayList
            Do While mRowsData.Read
                ReDim mItem(mRowsData.FieldCount - 1)
                mRowsData.GetValues(mItem)
                mArr.Add(mItem)
                mItem = Nothing
            Loop
            mRowsData.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mArr.Count
                prg.Value = 0
            End If
            For Each mRow In mArr
                If GetObject(mObj, mRow) Then
                    Add(mObj)
                End If
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeMa(ByRef Ma As String, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mSQL As String
        Dim cmd As New SqlClient.SqlCommand
        Dim mRowsData As SqlClient.SqlDataReader
        Dim mObj As BFORateCode
        Dim mArr As ArrayList
        Dim mRow As Object
        Dim mItem() As Object
        Try

            mSQL = TableName & "_Load_LikeMa"
            cmd.CommandText = mSQL
            cmd.Connection = DBWork
            cmd.Parameters.AddWithValue("@mvarMa", Ma)
            cmd.CommandType = CommandType.StoredProcedure
            mRowsData = cmd.ExecuteReader
            mArr = New ArrayList
            Do While mRowsData.Read
                ReDim mItem(mRowsData.FieldCount - 1)
                mRowsData.GetValues(mItem)
                mArr.Add(mItem)
                mItem = Nothing
            Loop
            mRowsData.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mArr.Count
                prg.Value = 0
            End If
            For Each mRow In mArr
                If GetObject(mObj, mRow) Then
                    Add(mObj)
                End If
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' All three branches call the same Delete, so each object is deleted whatever its
    ''' DataIOMethod. If one throws, the loop stops, later objects stay undeleted, the list is not
    ''' cleared and False is returned.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BFORateCode
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.StoreProcedure Then
                    mObj.Delete()
                ElseIf mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.SQL Then
                    mObj.Delete()
                Else
                    mObj.Delete()
                End If
            Next
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves every object the same way regardless of DataIOMethod and keeps them in the list. The
    ''' first exception stops the remaining saves.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BFORateCode
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.StoreProcedure Then
                    mObj.Save()
                ElseIf mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.SQL Then
                    mObj.Save()
                Else
                    mObj.Save()
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup. SortedList returns Nothing for a missing key. An Integer argument binds to the
    ''' positional overload below, so an integer key must be passed typed as Object to reach this
    ''' one.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFORateCode
        Get
            Try
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Walks values in key order and returns the one at zero-based nPos. For example, 2 gives the
    ''' third entry. An out-of-range position returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFORateCode
        Get
            Dim nIndex As Integer
            Try
                For Each mItem As BFORateCode In Me
                    If nIndex = nPos Then
                        Return mItem
                    End If
                    nIndex += 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return Me.mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Removes by the object's Count value, matching the single-argument Add. A key that is not
    ''' present is silently ignored by SortedList.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFORateCode)
        Try
            mCol.Remove(mObj.Count)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes by ID, matching the Boolean Add overload. The flag value is ignored.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFORateCode, ByRef KeyID As Boolean)
        Try
            mCol.Remove(mObj.ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the entry whose key equals ColCount; the mObj argument is not used.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFORateCode, ByRef ColCount As Integer)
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
        TableName = TABLE_RateCode
    End Sub
    ''' <summary>
    ''' TableName is the prefix for every stored procedure name built in this class, so the argument
    ''' replaces the default set just before.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        TableName = TABLE_RateCode
        TableName = Table
    End Sub

    ''' <summary>
    ''' Replaces the combo's items with the rate-code objects in key order. Each shows as its
    ''' ToString unless the combo's DisplayMember is set.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim mObj As BFORateCode
            cbShow.Items.Clear()
            For Each mObj In Me.mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Linear scan in key order. Returns the first match, or Nothing when no ID matches.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As BFORateCode
        Try
            For Each Item As BFORateCode In Me
                If Item.ID = ID Then
                    Return Item
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Case- and padding-insensitive match; for example " vip " finds "VIP". A Nothing code or Ma
    ''' raises an error that is shown, and then Nothing is returned.
    ''' </summary>
    Public Function FindByMa(ByVal sCode As String) As BFORateCode
        Try
            For Each Item As BFORateCode In Me
                If Item.Ma.Trim.ToUpper = sCode.Trim.ToUpper Then
                    Return Item
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Passes the flag straight to each object's Save. The first failure stops the loop and returns
    ''' False.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each Item As BFORateCode In Me
                Item.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' Iterates over a copy of the values because removing from a SortedList while
            ' enumerating it directly throws. Remove(Item) binds to the BFORateCode overload, so
            ' removal is by Count. Entries added under ID or a custom key stay in the list.
            For Each Item As BFORateCode In New ArrayList(mCol.Values)
                Item.Delete(IsAccess)
                Remove(Item)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
