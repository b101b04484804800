' Holds account summary rows read from the database through stored procedures on the inherited
' DBWork connection, and keeps them as BARAccountSumary objects in a SortedList. Each Load method
' runs one procedure and copies every row into an ArrayList of value arrays. It then closes the
' reader and turns each array into an object through GetObject before passing it to Add,
' optionally stepping a progress control as it goes. Callers read the results back through the
' Item properties, enumeration, FindByID or ShowToComboBox. Errors are caught and shown in a
' message box instead of being thrown, so a failing Function returns its default (False or
' Nothing). Option Strict Off is what allows the late-bound progress object and the implicit
' conversion of row values to typed properties.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class BARColAccountSumary
    Inherits BLData60.ZENLETECBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Stores each item under whatever key the chosen Add overload supplies, and enumeration
    ''' follows the sort order of those keys, not insertion order. All keys must be comparable with
    ''' each other, so mixing Integer keys with String keys makes Add throw. A duplicate key also
    ''' throws. In both cases the item is not added and the error is only shown.
    ''' </summary>
    Private mCol As SortedList = New SortedList
    ''' <summary>
    ''' Backing field for IsSaveInput. Nothing in this class reads it, so its meaning comes from the
    ''' callers.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    ''' <summary>
    ''' Keys the item by its own Count value. Every Load method adds through this overload, so two
    ''' rows whose Count values match collide, and the second is rejected with a message box.
    ''' Remove(mObj) uses the same key.
    ''' </summary>
    Public Sub Add(ByRef mObj As BARAccountSumary)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keys the item by the current size of the collection, giving 0, 1, 2, and so on for a fresh
    ''' list. After a removal the size can equal a key that still exists. For example, with keys 0,
    ''' 1 and 2, removing key 0 leaves a size of 2, so the next Add tries key 2 and fails as a
    ''' duplicate.
    ''' </summary>
    Public Sub Add(ByRef mObj As BARAccountSumary, ByRef ColCount As Integer)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the item under a key chosen by the caller. Item(Object) and Remove(Key) must later be
    ''' given the same key.
    ''' </summary>
    Public Sub Add(ByRef mObj As BARAccountSumary, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keys the item by its ID, and the Boolean argument only selects this overload. Pair it with
    ''' Remove(mObj, KeyID). A lookup through Item needs a non-Integer expression, because an
    ''' Integer argument binds to the positional Item overload instead.
    ''' </summary>
    Public Sub Add(ByRef mObj As BARAccountSumary, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Besides the row values, this copies the collection's ACCWork, TableName, DataIOMethod and
    ''' Title onto each item. It reads row columns 0 to 12.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BARAccountSumary, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        ' The IsAccess overload is the only one that also copies the collection settings listed in
        ' its summary.
        Try
            ' Because mObj is ByRef, the caller's variable is replaced with this new instance.
            mObj = New BARAccountSumary

            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            ' Row values are read by position, so the procedure's column order must match indexes
            ' 0 to 12. IIf evaluates both branches and turns DBNull into "" or 0. Any other value
            ' is converted to the property type at run time, and a type mismatch throws into the
            ' Catch below.
            mObj.AccountName = IIf(Not IsDBNull(mRow(0)), mRow(0), "")
            mObj.Balance = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Currency = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            mObj.ContactPerson = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
            mObj.Address = IIf(Not IsDBNull(mRow(4)), mRow(4), "")
            mObj.Status = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.Type = IIf(Not IsDBNull(mRow(6)), mRow(6), "")
            mObj.VIPCode = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.AccountNumber = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.AccountType = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.CreditLimit = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            ' Reached only when all 13 columns were copied.
            Return True
        Catch ex As Exception
            ' The Function falls through and returns False, and mObj may be left only partly
            ' filled.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' This is the overload every Load method uses. It copies only DBWork from the collection, so
    ''' loaded items do not receive ACCWork, TableName, DataIOMethod or Title.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BARAccountSumary, ByRef mRow As Object) As Boolean
        Try
            mObj = New BARAccountSumary
            mObj.DBWork = DBWork
            ' If a row has fewer than 13 columns, the missing index throws. The error is shown and
            ' False is returned after the earlier properties were already set.
            mObj.AccountName = IIf(Not IsDBNull(mRow(0)), mRow(0), "")
            mObj.Balance = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Currency = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            mObj.ContactPerson = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
            mObj.Address = IIf(Not IsDBNull(mRow(4)), mRow(4), "")
            mObj.Status = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.Type = IIf(Not IsDBNull(mRow(6)), mRow(6), "")
            mObj.VIPCode = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.AccountNumber = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.AccountType = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.CreditLimit = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Runs one procedure for a single account ID and appends the resulting items to this
    ''' collection. Existing items are not cleared, so call RemoveAll first for a fresh result. It
    ''' returns True on success and False after showing any error.
    ''' </summary>
    Public Function LoadByAccountID(ByRef nAccountID As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCmd As New SqlCommand
        Dim mdrTmp As SqlDataReader
        Dim strSQL As String
        Dim objV As Object
        Dim mColTemp As ArrayList
        Dim vals() As Object
        Dim mObj As BARAccountSumary

        Try
            strSQL = "AR_AccountSummary_ByAccountID"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork
            ' The two-argument Parameters.Add binds the value directly and infers the SQL type
            ' from the Integer.
            mCmd.Parameters.Add("@mvarID", nAccountID)
            mCmd.CommandType = CommandType.StoredProcedure
            ' DBWork must already be open, because ExecuteReader does not open the connection.
            mdrTmp = mCmd.ExecuteReader
            mColTemp = New ArrayList

            ' All rows are buffered before any objects are built. This closes the reader early and
            ' gives the total count needed for prg.Maximum.
            While mdrTmp.Read
                ' ReDim without Preserve allocates a fresh array for each row. This lets every
                ' ArrayList entry keep its own values instead of sharing one array.
                ReDim vals(mdrTmp.FieldCount - 1)
                mdrTmp.GetValues(vals)
                mColTemp.Add(vals)
                vals = Nothing
            End While
            mdrTmp.Close()
            ' prg is late-bound, so any object with settable Maximum and Value members works. For
            ' example, with 3 rows Maximum becomes 3, Value climbs to 1, 2 and 3, and it is then
            ' reset to 0.
            If Not prg Is Nothing Then
                prg.Maximum = mColTemp.Count
                prg.Value = 0
            End If
            For Each objV In mColTemp
                ' The Boolean result of GetObject is not checked, so a partly filled object still
                ' reaches Add.
                GetObject(mObj, objV)
                ' Add keys by the item's Count, so duplicates are rejected one by one while the
                ' loop carries on.
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            ' Items added before the failure stay in the collection.
            If Not mdrTmp Is Nothing Then mdrTmp.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same buffered load as LoadByAccountID, but through the LikeAccountName procedure with a name
    ''' and a balance. How those two values filter the rows is decided by the procedure.
    ''' </summary>
    Public Function LoadLikeAccountName(ByRef sAccountName As String, ByRef dBalance As Double, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCmd As New SqlCommand
        Dim mdrTmp As SqlDataReader
        Dim strSQL As String
        Dim objV As Object
        Dim mColTemp As ArrayList
        Dim vals() As Object
        Dim mObj As BARAccountSumary

        Try
            strSQL = "AR_AccountSummary_LikeAccountName"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork
            mCmd.Parameters.Add("@mvarAccountName", sAccountName)
            ' The Double balance is bound with an inferred float type.
            mCmd.Parameters.Add("@mvarBalance", dBalance)
            mCmd.CommandType = CommandType.StoredProcedure
            mdrTmp = mCmd.ExecuteReader
            mColTemp = New ArrayList

            While mdrTmp.Read
                ReDim vals(mdrTmp.FieldCount - 1)
                mdrTmp.GetValues(vals)
                mColTemp.Add(vals)
                vals = Nothing
            End While
            mdrTmp.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mColTemp.Count
                prg.Value = 0
            End If
            For Each objV In mColTemp
                ' GetObject failures are not checked here either.
                GetObject(mObj, objV)
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mdrTmp Is Nothing Then mdrTmp.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same buffered load, using the ByAccountName procedure with a name and a balance. The results
    ''' are appended, not replacing earlier ones.
    ''' </summary>
    Public Function LoadByAccountName(ByRef sAccountName As String, ByRef dBalance As Double, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCmd As New SqlCommand
        Dim mdrTmp As SqlDataReader
        Dim strSQL As String
        Dim objV As Object
        Dim mColTemp As ArrayList
        Dim vals() As Object
        Dim mObj As BARAccountSumary

        Try
            strSQL = "AR_AccountSummary_ByAccountName"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork
            mCmd.Parameters.Add("@mvarAccountName", sAccountName)
            mCmd.Parameters.Add("@mvarBalance", dBalance)
            mCmd.CommandType = CommandType.StoredProcedure
            ' DBWork must be open before this call.
            mdrTmp = mCmd.ExecuteReader
            mColTemp = New ArrayList

            While mdrTmp.Read
                ReDim vals(mdrTmp.FieldCount - 1)
                mdrTmp.GetValues(vals)
                mColTemp.Add(vals)
                vals = Nothing
            End While
            mdrTmp.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mColTemp.Count
                prg.Value = 0
            End If
            For Each objV In mColTemp
                GetObject(mObj, objV)
                ' Each new item is keyed by its Count through the single-argument Add.
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mdrTmp Is Nothing Then mdrTmp.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same buffered load, using the ByAccountType procedure with an Integer account type and a
    ''' balance.
    ''' </summary>
    Public Function LoadByAccountType(ByRef nAccountType As Integer, ByRef dBalance As Double, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCmd As New SqlCommand
        Dim mdrTmp As SqlDataReader
        Dim strSQL As String
        Dim objV As Object
        Dim mColTemp As ArrayList
        Dim vals() As Object
        Dim mObj As BARAccountSumary

        Try
            strSQL = "AR_AccountSummary_ByAccountType"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork
            ' The account type is sent as an inferred Integer parameter.
            mCmd.Parameters.Add("@mvarAccountType", nAccountType)
            mCmd.Parameters.Add("@mvarBalance", dBalance)
            mCmd.CommandType = CommandType.StoredProcedure
            mdrTmp = mCmd.ExecuteReader
            mColTemp = New ArrayList

            While mdrTmp.Read
                ReDim vals(mdrTmp.FieldCount - 1)
                mdrTmp.GetValues(vals)
                mColTemp.Add(vals)
                vals = Nothing
            End While
            mdrTmp.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mColTemp.Count
                prg.Value = 0
            End If
            For Each objV In mColTemp
                GetObject(mObj, objV)
                ' Each new item is keyed by its Count through the single-argument Add.
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mdrTmp Is Nothing Then mdrTmp.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same buffered load, using the LikeAccountNumber procedure with an account number and a
    ''' balance.
    ''' </summary>
    Public Function LoadLikeAccountNumber(ByRef sAccountNumber As String, ByRef dBalance As Double, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCmd As New SqlCommand
        Dim mdrTmp As SqlDataReader
        Dim strSQL As String
        Dim objV As Object
        Dim mColTemp As ArrayList
        Dim vals() As Object
        Dim mObj As BARAccountSumary

        Try
            strSQL = "AR_AccountSummary_LikeAccountNumber"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork
            mCmd.Parameters.Add("@mvarAccountNumber", sAccountNumber)
            mCmd.Parameters.Add("@mvarBalance", dBalance)
            mCmd.CommandType = CommandType.StoredProcedure
            mdrTmp = mCmd.ExecuteReader
            mColTemp = New ArrayList

            While mdrTmp.Read
                ReDim vals(mdrTmp.FieldCount - 1)
                mdrTmp.GetValues(vals)
                mColTemp.Add(vals)
                vals = Nothing
            End While
            mdrTmp.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mColTemp.Count
                prg.Value = 0
            End If
            For Each objV In mColTemp
                ' GetObject failures are not checked here either.
                GetObject(mObj, objV)
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mdrTmp Is Nothing Then mdrTmp.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same buffered load, using the ByAccountNumber procedure with an account number and a
    ''' balance.
    ''' </summary>
    Public Function LoadByAccountNumber(ByRef sAccountNumber As String, ByRef dBalance As Double, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCmd As New SqlCommand
        Dim mdrTmp As SqlDataReader
        Dim strSQL As String
        Dim objV As Object
        Dim mColTemp As ArrayList
        Dim vals() As Object
        Dim mObj As BARAccountSumary

        Try
            strSQL = "AR_AccountSummary_ByAccountNumber"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork
            mCmd.Parameters.Add("@mvarAccountNumber", sAccountNumber)
            mCmd.Parameters.Add("@mvarBalance", dBalance)
            mCmd.CommandType = CommandType.StoredProcedure
            mdrTmp = mCmd.ExecuteReader
            mColTemp = New ArrayList

            While mdrTmp.Read
                ReDim vals(mdrTmp.FieldCount - 1)
                mdrTmp.GetValues(vals)
                mColTemp.Add(vals)
                vals = Nothing
            End While
            mdrTmp.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mColTemp.Count
                prg.Value = 0
            End If
            For Each objV In mColTemp
                GetObject(mObj, objV)
                ' Each new item is keyed by its Count through the single-argument Add.
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mdrTmp Is Nothing Then mdrTmp.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Calls the All procedure with no parameters and appends every row it returns.
    ''' </summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCmd As New SqlCommand
        Dim mdrTmp As SqlDataReader
        Dim strSQL As String
        Dim objV As Object
        Dim mColTemp As ArrayList
        Dim vals() As Object
        Dim mObj As BARAccountSumary

        Try
            strSQL = "AR_AccountSummary_All"
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork
            ' No parameters are added, so this call succeeds only if the procedure accepts an
            ' empty parameter list.
            mCmd.CommandType = CommandType.StoredProcedure
            mdrTmp = mCmd.ExecuteReader
            mColTemp = New ArrayList

            While mdrTmp.Read
                ReDim vals(mdrTmp.FieldCount - 1)
                mdrTmp.GetValues(vals)
                mColTemp.Add(vals)
                vals = Nothing
            End While
            mdrTmp.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mColTemp.Count
                prg.Value = 0
            End If
            For Each objV In mColTemp
                GetObject(mObj, objV)
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mdrTmp Is Nothing Then mdrTmp.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadAll(ByVal dBalance As Double, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCmd As New SqlCommand
        Dim mdrTmp As SqlDataReader
        Dim strSQL As String
        Dim objV As Object
        Dim mColTemp As ArrayList
        Dim vals() As Object
        Dim mObj As BARAccountSumary

        Try
            strSQL = "AR_AccountSummary_All"
            mCmd.Parameters.Add("@mvarBalance", dBalance)
            mCmd.CommandText = strSQL
            mCmd.Connection = DBWork
            mCmd.CommandType = CommandType.StoredProcedure
            mdrTmp = mCmd.ExecuteReader
            mColTemp = New ArrayList

            While mdrTmp.Read
                ReDim vals(mdrTmp.FieldCount - 1)
                mdrTmp.GetValues(vals)
                mColTemp.Add(vals)
                vals = Nothing
            End While
            mdrTmp.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mColTemp.Count
                prg.Value = 0
            End If
            For Each objV In mColTemp
                GetObject(mObj, objV)
                ' Each new item is keyed by its Count through the single-argument Add.
                Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mdrTmp Is Nothing Then mdrTmp.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks an item up by key. SortedList returns Nothing when the key is absent. A Nothing key
    ''' throws, which is shown, and Nothing is returned.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BARAccountSumary
        Get
            ' used when referencing an element in the collection
            Try
                Return mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Walks the enumerator in key order and counts positions from 0. For example, with keys 5, 7
    ''' and 9, nPos 2 returns the item stored under key 9. A position outside the range returns
    ''' Nothing, and each call costs a scan from the start.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BARAccountSumary
        Get
            ' used when referencing an element in the collection by position
            Dim mObj As BARAccountSumary
            Dim nCount As Integer
            Try
                For Each mObj In Me
                    If nCount = nPos Then
                        Item = mObj
                        Exit For
                    End If
                    nCount = nCount + 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' This is the number of entries in mCol. Add(mObj, ColCount) also uses it as its next key.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            ' used when retrieving the number of elements in the collection
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Enumerates the values in sorted key order. Adding or removing items during a For Each makes
    ''' the enumerator throw.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Removes by the item's Count, matching the single-argument Add. SortedList.Remove does
    ''' nothing when the key is absent.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BARAccountSumary)
        Try
            mCol.Remove(mObj.Count)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Removes by ID, matching Add(mObj, KeyID). The Boolean argument only selects this overload.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BARAccountSumary, ByRef KeyID As Boolean)
        Try
            mCol.Remove(mObj.ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the entry whose key equals ColCount, the kind of key that Add(mObj, ColCount)
    ''' assigns.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BARAccountSumary, ByRef ColCount As Integer)
        Try
            mCol.Remove(ColCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes by a caller-supplied key. A Nothing key throws and is shown.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Sets the inherited TableName, which only the IsAccess GetObject overload copies onto items.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub
    ''' <summary>
    ''' Replaces the ComboBox contents with the items in key order, and the box shows each item
    ''' through its ToString. Unlike the other handlers, a failure shows the full exception text.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
        Dim mObj As BARAccountSumary
        Try
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Scans the items in key order and returns the first whose ID matches, whatever key scheme was
    ''' used to add them. It returns Nothing when there is no match.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As BARAccountSumary
        Try
            For Each mObj As BARAccountSumary In Me
                If mObj.ID = ID Then
                    Return mObj
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Empties the collection. Load methods only append, so call this first to replace the current
    ''' results.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

End Class
