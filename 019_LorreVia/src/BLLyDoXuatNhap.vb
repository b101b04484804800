' Holds one record with an integer ID and a text value Ten, lets the user edit Ten in a modal
' frmLyDoXuatNhap dialog, and reads, writes and deletes the record through stored procedures named
' from TableName plus a suffix. Each data method has two overloads: the parameterless one uses the
' SqlClient connection DBWork, and the one taking IsAccess uses the OleDb connection ACCWork. An
' ID of 0 marks a record not yet stored, so Save inserts instead of updating and Delete does
' nothing. Show binds the form's textbox first with SetControlToObject, then copies Ten into it,
' and copies the edited text back only when the dialog returns OK.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient

Public Class BLLyDoXuatNhap
    Inherits BLData60.BNHBaseDataClass


    ''' <summary>
    ''' Shared by all instances of the class, so it counts every construction in the process, not
    ''' per object.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' Declared WithEvents so the KeyDown and focus handlers below attach to whichever form textbox
    ''' SetControlToObject assigns; assigning a new textbox moves the handlers to it.
    ''' </summary>
    Private WithEvents txtTen As System.Windows.Forms.TextBox

#Region " Class member variable and property "

    ''' <summary>
    ''' Zero means the record has not been stored yet; Save and Delete both branch on this value.
    ''' </summary>
    Private mvarID As Integer
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so Trim in ToString and the copy into the
    ''' textbox work before any Load.
    ''' </summary>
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

#End Region

#Region " Class's form method "

    '-------------------------------------------------------
    '   Show form to get information about LyDoXuatNhap
    '   Parameter:
    '       + frmCaption: Form's caption (optional)
    '       + lblTen: Label's text for "Ten" textbox (optional)
    '-------------------------------------------------------
    Public Function Show( _
                Optional ByRef frmCaption As String = "", _
                Optional ByRef lblTen As String = "" _
            ) As Boolean
        ' Create new object of frmLyDoXuatNhap to get infor from user
        Dim frm As New frmLyDoXuatNhap
        Try
            ' Set caption to form (if any)
            If Trim(frmCaption) <> "" Then
                frm.Text = frmCaption
            End If
            ' Set label to form (if any)
            If Trim(lblTen) <> "" Then
                frm.lblTen.Text = lblTen
            End If
            ' Binding must come before ShowObject, which writes into txtTen; on a first call
            ' without it txtTen is Nothing, ShowObject shows a message and returns False, and the
            ' dialog still opens.
            SetControlToObject(frm)
            ShowObject()
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                ' Get entered infor
                TakeObject()
                Show = True
            Else
                Show = False
            End If
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            ' Show error message
            MessageBox.Show(ex.Message)
            Show = False
        End Try
    End Function

    '<EC>
    Public Function SetControlToObject( _
                ByRef mForm As Object _
            ) As Boolean
        Try
            ' Because mForm is Object and Option Strict is off, txtTen is looked up late-bound; a
            ' form without a txtTen TextBox raises an exception, which is shown and turned into
            ' False.
            txtTen = mForm.txtTen
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    '</EC>

    '-------------------------------------------------------
    '   Show class's infor to its control and let user view
    '   or edit object's data
    '-------------------------------------------------------
    Private Function ShowObject() As Boolean
        Try
            ' Show Ten
            txtTen.Text = mvarTen
            Return True
        Catch ex As Exception
            ' Show error message
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    '-------------------------------------------------------
    '   Get data entered by user from control to class's property
    '-------------------------------------------------------
    Protected Friend Function TakeObject() As Boolean
        Try
            ' Surrounding spaces are dropped, so an entry of "  abc " is stored as "abc".
            mvarTen = txtTen.Text.Trim
            Return True
        Catch ex As Exception
            ' Show error message
            MessageBox.Show(ex.Message)
        End Try
    End Function

#End Region

#Region " Class method "

    '-------------------------------------------------------
    '   Load values from database into class's properties
    '   Return True if OK, return False if fails.
    '-------------------------------------------------------
    Public Overrides Function Load() As Boolean
        ' The procedure name comes from TableName set in the constructor; for example, a TableName
        ' of "T" calls "T_Load".
        Dim SPName As String = TableName & "_Load"
        Dim IsSuccess As Boolean = False
        Dim cmdToExecute As New SqlClient.SqlCommand
        ' Set the Stored Procedure to be used.
        cmdToExecute.CommandText = SPName
        ' Set the Connection to be used by the SqlCommand Object.
        cmdToExecute.Connection = DBWork
        ' The record is looked up by the current ID, so ID must be set before Load is called.
        cmdToExecute.Parameters.Add("@mvarID", mvarID)
        ' Set the SqlCommand type.
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim dtrTemp As SqlClient.SqlDataReader
        ' There is no Try in this overload, so connection or procedure errors reach the caller
        ' instead of a message box.
        dtrTemp = cmdToExecute.ExecuteReader()
        ' Get Values
        If dtrTemp.Read Then
            ' Column 0 must hold the ID and column 1 the Ten value; null columns become 0 and "".
            ' If no row is returned, both fields keep their old values and the method returns
            ' False.
            mvarID = IIf(dtrTemp.IsDBNull(0), 0, dtrTemp.GetValue(0))
            mvarTen = IIf(dtrTemp.IsDBNull(1), "", dtrTemp.GetValue(1))

            IsSuccess = True
        End If


        dtrTemp.Close()
        cmdToExecute = Nothing
        Return IsSuccess
    End Function

    ''' <summary>
    ''' Same lookup as Load, but run on ACCWork through OleDb; any error is shown in a message box
    ''' and the method returns False.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim IsSuccess As Boolean
        Try
            IsSuccess = False
            Dim SPName As String = TableName & "_Load"
            Dim cmdToExecute As New OleDb.OleDbCommand
            ' Set the Stored Procedure to be used.
            cmdToExecute.CommandText = SPName
            ' Set the Connection to be used by the OleDbCommand Object

            cmdToExecute.Connection = ACCWork
            cmdToExecute.Parameters.Add("@mvarID", mvarID)
            ' Set the OleDbCommand type.
            cmdToExecute.CommandType = CommandType.StoredProcedure
            Dim dtrTemp As OleDb.OleDbDataReader
            dtrTemp = cmdToExecute.ExecuteReader()
            ' Get Values
            If dtrTemp.Read Then

                mvarID = IIf(dtrTemp.IsDBNull(0), 0, dtrTemp.GetValue(0))
                mvarTen = IIf(dtrTemp.IsDBNull(1), "", dtrTemp.GetValue(1))
                IsSuccess = True
            End If


            dtrTemp.Close()
            cmdToExecute = Nothing
        Catch exx As Exception
            MessageBox.Show(exx.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return IsSuccess
    End Function

    '-------------------------------------------------------
    '   Save class's properties into database
    '   Return True if OK, return False if fails.
    '-------------------------------------------------------
    Public Overrides Function Save() As Boolean
        Try
            Dim cmdToExecute As New SqlClient.SqlCommand
            ' Set the Stored Procedure to be used.
            If mvarID = 0 Then
                cmdToExecute.CommandText = TableName & "_Insert"
                cmdToExecute.Parameters.Add("@mvarID", mvarID)
                cmdToExecute.Parameters("@mvarID").Direction = ParameterDirection.Output
            Else
                cmdToExecute.Parameters.Add("@mvarID", mvarID)
                cmdToExecute.CommandText = TableName & "_Update"
            End If

            ' Set the Connection to be used by the SqlCommand Object.
            cmdToExecute.Connection = DBWork
            ' Set the SqlCommand type.
            cmdToExecute.CommandType = CommandType.StoredProcedure

            cmdToExecute.Parameters.Add("@mvarTen", mvarTen)

            cmdToExecute.ExecuteNonQuery()

            ' After an insert, mvarID is still 0, so the key is copied from the output parameter;
            ' if the procedure sets it to 15, ID becomes 15. An update skips this step.
            If mvarID = 0 Then
                mvarID = cmdToExecute.Parameters("@mvarID").Value
            End If
            cmdToExecute = Nothing
            ' When an exception is caught, this line is never reached and the function returns its
            ' default value, False.
            Save = True
        Catch exx As Exception
            MessageBox.Show(exx.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim cmdToExecute As New OleDb.OleDbCommand
        If mvarID = 0 Then
            cmdToExecute.CommandText = TableName & "_Insert"
        Else
            ' OleDb binds parameters by position, so for an update the ID is added before Ten to
            ' match the procedure's order; the insert passes only Ten.
            cmdToExecute.Parameters.Add("@mvarID", mvarID)
            cmdToExecute.CommandText = TableName & "_Update"
        End If
        cmdToExecute.Connection = ACCWork
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Parameters.Add("@mvarTen", mvarTen)


        Try
            cmdToExecute.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim cmdTemp As New OleDb.OleDbCommand
                cmdTemp.Connection = ACCWork
                cmdTemp.CommandText = "SELECT @@IDENTITY"
                ' If reading the identity fails, a message is shown, ID stays 0 and the method
                ' returns False.
                Try
                    mvarID = cmdTemp.ExecuteScalar()
                    cmdTemp = Nothing
                Catch myException As Exception
                    cmdTemp = Nothing
                    MessageBox.Show(myException.Message.ToString & ControlChars.Cr & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch e As Exception
            MessageBox.Show(e.Message)
            Return False
        Finally
            ' Runs on every return path, including the early Return False from the identity read.
            cmdToExecute = Nothing
        End Try
    End Function

#End Region

#Region " Process object's changed "

    '<EC>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTen.KeyDown
        ' Pressing Enter sends a Tab keystroke, which moves focus to the next control.
        If e.KeyCode = Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus
        ' sender is used late-bound; a read-only textbox keeps its colour, and an editable one
        ' turns yellow while focused and white after.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
    '</EC>

#End Region

#Region " Instance Initializer "

    Public Sub New()
        mintCount += 1
        ' Every stored procedure name is built from TableName, so it must be set here before any
        ' Load, Save or Delete.
        TableName = TABLE_LyDo
        Title = "Lý do xu?t nh?p"
    End Sub

#End Region

#Region " Parse data to control "

    ''' <summary>
    ''' When given a ListView, this appends a new item; when given a ListViewItem, it fills that
    ''' item, which must already have at least two subitems for SubItems(1) to exist.
    ''' </summary>
    Public Overloads Function ShowToListView( _
            ByVal Lv As Object _
        ) As Boolean
        Dim lvw As ListView
        Dim lvi As ListViewItem
        Dim i As Integer
        If TypeOf Lv Is ListView Then
            lvw = CType(Lv, ListView)
            lvi = lvw.Items.Add("")
            ' The item's own text already counts as subitem 0, so adding Columns.Count more
            ' subitems leaves indexes 0 to Count; with 2 columns there are 3 subitems and
            ' SubItems(1) exists.
            For i = 1 To lvw.Columns.Count
                lvi.SubItems.Add("")
            Next
        Else
            lvi = CType(Lv, ListViewItem)
        End If
        With lvi
            .Tag = Me
            .Text = mvarTen
            .SubItems(1).Text = mvarTen
        End With
        lvi = Nothing
        lvw = Nothing
    End Function

    ''' <summary>
    ''' Refreshes an existing row: the item at nPos when given a ListView, or the given item. A lone
    ''' item must belong to a ListView, because its column count is read through lvi.ListView.
    ''' </summary>
    Public Overloads Function ShowToListView( _
            ByRef Lv As Object, _
            ByVal nPos As Integer _
        ) As Boolean
        Dim lvw As ListView
        Dim lvi As ListViewItem
        If TypeOf Lv Is ListView Then
            lvw = CType(Lv, ListView)
            lvi = lvw.Items(nPos)
        Else
            lvi = CType(Lv, ListViewItem)
        End If
        Dim nCol As Integer
        With lvi
            .Tag = Me
            If lvw Is Nothing Then lvw = lvi.ListView
            nCol = lvw.Columns.Count
            ' The text is always set, and the first subitem too when there are two or more
            ' columns. Tag is always set.
            .Text = mvarTen
            If nCol > 1 Then
                .SubItems(1).Text = mvarTen
            End If
        End With
        lvi = Nothing
        lvw = Nothing
    End Function
#End Region

#Region " Delete records "

    Public Overrides Function Delete() As Boolean
        Dim cmdToExecute As New SqlCommand()

        ' A record that was never stored is treated as already deleted, and True is returned
        ' without calling the database.
        If mvarID = 0 Then Return True

        cmdToExecute = New SqlCommand
        cmdToExecute.CommandText = TableName & "_Delete"
        cmdToExecute.Connection = DBWork
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Parameters.Add("@mvarID", mvarID)
        Try
            cmdToExecute.ExecuteNonQuery()
            Delete = True
        Catch myException As Exception
            MessageBox.Show(myException.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        cmdToExecute = Nothing
    End Function

    ''' <summary>
    ''' Same delete as above, but run on ACCWork through OleDb.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmdToExecute As New OleDb.OleDbCommand()

        If mvarID = 0 Then Return True

        cmdToExecute.CommandText = TableName & "_Delete"
        cmdToExecute.Connection = ACCWork
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Parameters.Add("@mvarID", mvarID)
        Try
            cmdToExecute.ExecuteNonQuery()
            Delete = True
        Catch myException As Exception
            MessageBox.Show(myException.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        cmdToExecute = Nothing
    End Function

#End Region

#Region " Process data "

    '-------------------------------------------------------
    '   Add code to return object's properties in form
    '   of mentioning string
    '-------------------------------------------------------
    Public Overrides Function ToString() As String
        Try
            ' Returns Ten without surrounding spaces.
            Return mvarTen.Trim
        Catch ex As Exception
            ' Show error message
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
