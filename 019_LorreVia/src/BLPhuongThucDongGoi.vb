' Keeps one record with an integer ID and a name (Ten), lets the user edit the name in a modal
' frmPhuongThucDongGoi dialog, and loads, saves and deletes that record through stored procedures
' named TableName plus _Load, _Insert, _Update or _Delete. Each data operation has a SQL Server
' overload that uses DBWork and an Access overload, chosen by the IsAccess argument, that uses
' ACCWork. Show first wires the form's text box in through SetControlToObject, then copies the
' field into it, and copies the text back only when the dialog ends with OK. An ID of 0 marks a
' record not yet stored: Save inserts it and Delete skips the database. The ShowToListView
' overloads write the name into a ListView row and tag the row with this object.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports BLData60
Public Class BLPhuongThucDongGoi
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Holds the dialog's text box from SetControlToObject onward, so ShowObject and TakeObject
    ''' work on it. WithEvents lets the KeyDown, GotFocus and LostFocus handlers below attach to
    ''' whichever box is assigned.
    ''' </summary>
    Private WithEvents txtTen As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Shared by all instances and incremented by every constructor call.
    ''' </summary>
    Shared mintCount As Integer
    ''' <summary>
    ''' Zero means the record has not been stored yet: Save inserts rather than updates, and Delete
    ''' returns without a database call.
    ''' </summary>
    Private mvarID As Integer
    Public Property [ID]() As Integer
        Get
            [ID] = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Private mvarTen As String = ""
    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    ''' <summary>
    ''' Blank caption or label arguments leave the form's own defaults. Returns True only when the
    ''' dialog closes with OK. If anything throws, the message is shown and False is returned.
    ''' </summary>
    Public Function Show(Optional ByRef frmCaption As String = "", Optional ByRef lblTen As String = "") As Boolean
        Dim frmObj As frmPhuongThucDongGoi
        frmObj = New frmPhuongThucDongGoi
        Dim bRet As Boolean
        Try
            If Trim(frmCaption) <> "" Then frmObj.Text = frmCaption
            If Trim(lblTen) <> "" Then frmObj.lblTen.Text = lblTen
            ' Must run before ShowObject, which writes into txtTen, and txtTen stays Nothing until
            ' this assigns it.
            Me.SetControlToObject(frmObj)
            ShowObject()
            frmObj.ShowDialog()
            ' Any close other than OK leaves mvarTen as it was before the dialog opened.
            If frmObj.DialogResult = DialogResult.OK Then
                Me.TakeObject()
                bRet = True
            Else
                bRet = False
            End If

            frmObj.Dispose()
            frmObj = Nothing
        Catch e As Exception
            MessageBox.Show(e.Message)
            bRet = False
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Option Strict Off makes mForm.txtTen a late-bound lookup, so any object with a txtTen member
    ''' works. An object without one throws, which is shown as a message, and the function returns
    ''' False.
    ''' </summary>
    Public Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtTen = mForm.txtTen
            Return True
        Catch e As Exception
            MessageBox.Show(e.Message)
            Return False
        End Try
    End Function

    Private Function ShowObject() As Boolean
        Try
            txtTen.Text = mvarTen

            Return True
        Catch e As Exception
            MessageBox.Show(e.Message)
            Return False
        End Try
    End Function

    Protected Friend Function TakeObject() As Boolean
        Try
            ' Leading and trailing spaces are dropped, so "  abc " is stored as "abc".
            mvarTen = txtTen.Text.Trim()
            Return True
        Catch e As Exception
            MessageBox.Show(e.Message)
        End Try
    End Function


    Public Overrides Function Load() As Boolean
        Dim bRet As Boolean = False
        Dim oCmd As SqlCommand
        Dim nParam As SqlParameter
        Dim oReader As SqlDataReader
        Dim sSQL As String
        sSQL = Me.TableName + "_Load"
        oCmd = New SqlCommand
        oCmd.CommandText = sSQL
        oCmd.Connection = DBWork

        oCmd.Parameters.Add("@mvarID", mvarID)

        oCmd.CommandType = CommandType.StoredProcedure

        oReader = oCmd.ExecuteReader()
        If oReader.Read() Then
            mvarID = IIf(oReader.IsDBNull(0), 0, oReader.GetValue(0))
            mvarTen = IIf(oReader.IsDBNull(1), "", oReader.GetValue(1))
            bRet = True
        End If
        oReader.Close()
        oCmd = Nothing
        Return bRet
    End Function

    ''' <summary>
    ''' Uses the same column mapping as the SQL Server overload. Exceptions are shown in a message
    ''' box titled with Title, and the result stays False.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Try
            Load = False
            Dim oCmd As OleDbCommand
            Dim nParam As OleDbParameter
            Dim oReader As OleDbDataReader
            Dim sSQL As String
            sSQL = Me.TableName + "_Load"
            oCmd = New OleDbCommand
            oCmd.CommandText = sSQL
            oCmd.Connection = ACCWork

            oCmd.Parameters.Add("@mvarID", mvarID)

            oCmd.CommandType = CommandType.StoredProcedure

            oReader = oCmd.ExecuteReader()
            If oReader.Read() Then
                mvarID = IIf(oReader.IsDBNull(0), 0, oReader.GetValue(0))
                mvarTen = IIf(oReader.IsDBNull(1), "", oReader.GetValue(1))
                Load = True
            End If
            oReader.Close()
            oCmd = Nothing
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Try
            Dim oCmd As New SqlCommand
            If mvarID = 0 Then
                oCmd.CommandText = Me.TableName + "_Insert"
                oCmd.Parameters.Add("@mvarID", mvarID)

                oCmd.Parameters("@mvarID").Direction = ParameterDirection.Output

            Else
                oCmd.Parameters.Add("@mvarID", mvarID)
                oCmd.CommandText = Me.TableName + "_Update"
            End If
            oCmd.Connection = DBWork
            oCmd.CommandType = CommandType.StoredProcedure

            oCmd.Parameters.Add("@mvarTen", mvarTen)

            oCmd.ExecuteNonQuery()

            ' Only the insert path still has ID 0 here, so this picks up the value _Insert wrote
            ' to the output parameter: an ID of 0 becomes 17 if the procedure sets 17.
            If mvarID = 0 Then
                mvarID = oCmd.Parameters("@mvarID").Value
            End If

            oCmd = Nothing
            Return True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim oCmd As New OleDbCommand
        If mvarID = 0 Then
            oCmd.CommandText = Me.TableName + "_Insert"
        Else
            oCmd.Parameters.Add("@mvarID", mvarID)
            oCmd.CommandText = Me.TableName + "_Update"
        End If
        oCmd.Connection = Me.ACCWork
        oCmd.CommandType = CommandType.StoredProcedure

        oCmd.Parameters.Add("@mvarTen", mvarTen)
        Try
            oCmd.ExecuteNonQuery()
            ' Access has no output parameter here, so the new ID comes from SELECT @@IDENTITY on
            ' the same connection. If that query fails, mvarID stays 0 and Save returns False.
            If mvarID = 0 Then
                Dim cmdTemp As New OleDbCommand
                cmdTemp.Connection = ACCWork
                cmdTemp.CommandText = "SELECT @@IDENTITY"
                Try
                    mvarID = cmdTemp.ExecuteScalar()
                    cmdTemp = Nothing
                Catch e As Exception
                    cmdTemp = Nothing
                    MessageBox.Show(e.Message.ToString + vbCr + "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Save = False
        End Try
        oCmd = Nothing
    End Function


    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTen.KeyDown
        ' Enter behaves like Tab and moves focus to the next control.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus
        ' The box is yellow while focused and white after, and read-only boxes keep their colour.
        ' Sender is late-bound under Option Strict Off.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub

    Public Sub New()
        MyBase.New()
        ' Each instance sets the prefix from which all procedure names are built, and the Title
        ' used in message boxes.
        mintCount = mintCount + 1
        Me.TableName = TABLE_PTDongGoi
        Me.Title = "Phuong th?c dóng gói"
    End Sub

    ''' <summary>
    ''' If Lv is a ListView, a new item is appended with one empty subitem per column, so three
    ''' columns give the item text plus three subitems. Otherwise Lv is used as an existing
    ''' ListViewItem. The name is written to both Text and SubItems(1).
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As Object) As Boolean
        Dim itemp As System.Windows.Forms.ListViewItem, ColCount As Integer, idx As Integer
        If TypeOf (Lv) Is System.Windows.Forms.ListView Then
            Dim uLv As System.Windows.Forms.ListView, uItem As System.Windows.Forms.ListViewItem
            uLv = Lv
            itemp = uLv.Items.Add("")
            For idx = 1 To uLv.Columns.Count
                itemp.SubItems.Add("")
            Next
        Else
            itemp = Lv
        End If
        With itemp
            .Tag = Me
            .Text = mvarTen
            .SubItems(1).Text = mvarTen
        End With
        Return True
    End Function
    ''' <summary>
    ''' Updates an existing row. Given a ListView, it takes the item at index nPos; given an item,
    ''' it takes that item and counts the columns of the ListView that owns it.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim itemp As System.Windows.Forms.ListViewItem, ColCount As Integer
        Dim uLv As System.Windows.Forms.ListView, uItem As System.Windows.Forms.ListViewItem
        If TypeOf (Lv) Is System.Windows.Forms.ListView Then

            uLv = CType(Lv, System.Windows.Forms.ListView)
            itemp = uLv.Items.Item(nPos)
        Else
            itemp = Lv
            uLv = itemp.ListView
        End If
        With itemp
            .Tag = Me
            ColCount = uLv.Columns.Count
            ' The name goes into the text, and into the first subitem too when there are two or
            ' more columns.
            Select Case ColCount
                Case 1
                    .Text = mvarTen
                Case Is > 1
                    .Text = mvarTen
                    .SubItems(1).Text = mvarTen
                Case Else
            End Select
        End With
        Return True

    End Function

    Public Overrides Function Delete() As Boolean
        Dim oCmd As New SqlCommand
        If mvarID = 0 Then Return True
        oCmd = New SqlCommand
        oCmd.CommandText = Me.TableName + "_Delete"
        oCmd.Connection = DBWork
        oCmd.CommandType = CommandType.StoredProcedure

        oCmd.Parameters.Add("@mvarID", mvarID)
        Try
            oCmd.ExecuteNonQuery()
            Return True
        Catch e As Exception
            MessageBox.Show(e.Message, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        oCmd = Nothing
    End Function

    ''' <summary>
    ''' Follows the same steps as the SQL Server Delete, on ACCWork.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim oCmd As New OleDbCommand
        If Me.mvarID = 0 Then Return True
        oCmd.CommandText = Me.TableName + "_Delete"
        oCmd.Connection = Me.ACCWork
        oCmd.CommandType = CommandType.StoredProcedure

        oCmd.Parameters.Add("@mvarID", mvarID)
        Try
            oCmd.ExecuteNonQuery()
            Delete = True
        Catch e As Exception
            MessageBox.Show(e.Message, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        oCmd = Nothing
    End Function
    ''' <summary>
    ''' Returns the trimmed name, so controls that display objects through ToString show the name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Try
            ToString = mvarTen.Trim
        Catch e As Exception
            MessageBox.Show(e.Message, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


End Class
