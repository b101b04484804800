''' <summary>
''' Holds one record with the fields So, NgayThang, NoiCap, GhiChu, PhanLoai and Ten, keyed by ID
''' and Parent. It edits the record through frmThongTinGiayTo and stores it through stored
''' procedures whose names are built from TableName. Each database operation has a SQL Server form
''' on DBWork and an OleDb form on ACCWork, and the caller picks one by calling the overload that
''' takes IsAccess. Show runs the edit cycle: it wires the form's controls into this object with
''' SetControlToObject, fills them with ShowObject and, after an OK close, copies the text back with
''' TakeObject. The private fields are therefore the state shared by the form code, the database
''' methods and the ListView methods. ID 0 marks an object with no row yet: Save inserts it and
''' keeps the new ID, while the delete methods return True without touching the database.
''' </summary>
Public Class BLThongTinGiayTo
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by every instance and raised by one in each constructor, so it counts objects created
    ''' in the process. No shown code lowers it.
    ''' </summary>
    Private Shared mintCount As Int32

#Region "Member variables"

    Public Property ReportFileName() As String
        Get                     'retrieve stored value
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing store for ReportFileName. In the shown code it is only set and read through that
    ''' property.
    ''' </summary>
    Private mvarReportFileName As String

    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarSo As String = ""
    Private mvarNgayThang As Date
    Private mvarNoiCap As String = ""
    Private mvarGhiChu As String = ""

    ''' <summary>
    ''' Holds the PhanLoai value, which follows the TypePhanLoaiGiayTo numbering from 1 to 6, or 0
    ''' when no value is set. ShowObject turns it into a combo index.
    ''' </summary>
    Private mvarPhanLoai As Integer
#End Region
#Region "Public Properties"
    '-------------------------------------------------
    ' ID Property ( Read Write )
    '-------------------------------------------------
    Private WithEvents cmdOK As System.Windows.Forms.Button
    ''' <summary>
    ''' These WithEvents fields, cmdOK included, start empty. They point at the open form's controls
    ''' only after SetControlToObject has run, and only then do the Handles clauses below receive
    ''' events. Any method that touches a control before that throws a null reference error.
    ''' </summary>
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents txtSo As System.Windows.Forms.TextBox
    Private WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Private WithEvents txtNoiCap As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Private WithEvents cboPhanLoai As System.Windows.Forms.ComboBox
    Private WithEvents txtTen As System.Windows.Forms.TextBox

    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty string, not Nothing, so the Trim in ShowObject works on a new object.
    ''' </summary>
    Private mvarTen As String = ""

    '18/04/2012
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    '13/09/2013 
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property So() As String
        Get
            So = mvarSo
        End Get
        Set(ByVal Value As String)
            mvarSo = Value
        End Set
    End Property
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    Public Property NoiCap() As String
        Get
            NoiCap = mvarNoiCap
        End Get
        Set(ByVal Value As String)
            mvarNoiCap = Value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Public Property PhanLoai() As Integer
        Get
            PhanLoai = mvarPhanLoai
        End Get
        Set(ByVal Value As Integer)
            mvarPhanLoai = Value
        End Set
    End Property
#End Region

    '18/04/2012 
    Public Function Show(ByRef mColPhanLoaiGiayTo As BLData60.BLColIndex, Optional ByRef NameDefault As String = "", Optional ByRef frmCaption As String = "") As Boolean
        ' A new form is built on each call, so controls wired by an earlier call belong to a form
        ' that has already been disposed.
        Dim frm As New frmThongTinGiayTo

        Try
            With frm
                ' A blank or spaces-only caption keeps the caption the form already has.
                If Trim(frmCaption) <> "" Then frm.Text = frmCaption

                ' A default name replaces Ten only when it has visible text, so a Ten that was
                ' loaded earlier survives an empty argument.
                If NameDefault IsNot Nothing Then
                    If NameDefault.Trim <> "" Then
                        Me.Ten = NameDefault
                    End If
                End If

                ' The form gets a reference to this object and to the PhanLoai list, presumably
                ' for PrepareControls and its own handlers.
                .mObject = Me
                .ColPhanLoaiGiayTo = mColPhanLoaiGiayTo


                ' The order matters. Controls must be wired before PrepareControls and ShowObject
                ' run, and ShowObject must run before ShowDialog so the dialog opens with the
                ' object's values rather than blank fields.
                Me.SetControlToObject(frm)
                .PrepareControls()

                ShowObject()
                .ShowDialog()
                ' Only an OK close writes back, and the result is TakeObject's own success. If the
                ' date text cannot be read, Show returns False even after OK.
                If .DialogResult = DialogResult.OK Then
                    Show = TakeObject()
                Else
                    Show = False
                End If

            End With
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try

    End Function

#Region "Control & Object Communication"
#Region "Code that use for ease of controlling the form"
    ''' <summary>
    ''' Reads each control by name through late binding, because mForm is typed Object. A form that
    ''' lacks one of these controls raises an error, the message is shown and the function returns
    ''' False.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean

        Try
            txtSo = mForm.txtSo
            txtNgayThang = mForm.txtNgayThang
            txtNoiCap = mForm.txtNoiCap
            txtGhiChu = mForm.txtGhiChu
            cboPhanLoai = mForm.cboPhanLoai
            txtTen = mForm.txtTen
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the five text boxes but leaves cboPhanLoai and the buttons untouched. It only works
    ''' after SetControlToObject.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtSo.Text = ""
            txtNgayThang.Text = ""
            txtNoiCap.Text = ""
            txtGhiChu.Text = ""
            txtTen.Text = ""

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Copies the fields into the wired controls. A NgayThang still holding the default Date, as
    ''' after a NULL load, is shown as today's date. Example: PhanLoai 3 selects combo index 2,
    ''' while PhanLoai 0 leaves the selection unchanged.
    ''' </summary>
    Function ShowObject() As Boolean

        Try

            txtTen.Text = mvarTen.Trim
            txtSo.Text = mvarSo
            txtNgayThang.Text = IIf(mvarNgayThang <> Nothing, mvarNgayThang, Date.Today)
            txtNoiCap.Text = mvarNoiCap
            txtGhiChu.Text = mvarGhiChu
            If mvarPhanLoai > 0 Then
                cboPhanLoai.SelectedIndex = mvarPhanLoai - 1
            End If

            ' An object with ID 0 has no stored row, so Print is disabled for it. Print is never
            ' re-enabled here when ID is non-zero.
            If Me.ID = 0 Then cmdPrint.Enabled = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Friend Function TakeObject() As Boolean
        Try
            ' CDate parses the text with the current culture. A blank or unreadable date
            ' throws, the message is shown and False is returned. No field is changed then.
            mvarNgayThang = CDate(txtNgayThang.Text.Trim)
            ' The text fields are stored trimmed, so a value of "  A12 " is saved as "A12".
            mvarSo = txtSo.Text.Trim
            mvarNoiCap = txtNoiCap.Text.Trim
            mvarGhiChu = txtGhiChu.Text.Trim
            mvarTen = txtTen.Text.Trim
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

#Region "Functions and subs for standard operations"
    '
    Public Overrides Function Load() As Boolean
        ' Runs TableName_Load with the current ID and reads columns 0 to 7 by position in this
        ' order: ID, Parent, So, NgayThang, NoiCap, GhiChu, PhanLoai, Ten. The procedure's output
        ' columns must keep that order.
        Dim DBCmd As New SqlClient.SqlCommand
        Dim DBDataReader As SqlClient.SqlDataReader

        Try
            With DBCmd
                .CommandText = TableName & "_Load"
                .Connection = DBWork
                .Parameters.Add("@mvarID", mvarID)

            End With
            DBCmd.CommandType = CommandType.StoredProcedure

            DBDataReader = DBCmd.ExecuteReader
            ' If no row matches, every field keeps its value and the function still returns True.
            ' A False return means only that an error was raised and shown.
            If DBDataReader.Read() Then
                ' Each NULL column becomes 0, an empty string or the default Date. This is the
                ' default Date that ShowObject later shows as today.
                mvarID = IIf(DBDataReader.IsDBNull(0), 0, DBDataReader.GetValue(0))
                mvarParent = IIf(DBDataReader.IsDBNull(1), 0, DBDataReader.GetValue(1))
                mvarSo = IIf(DBDataReader.IsDBNull(2), "", DBDataReader.GetValue(2))
                mvarNgayThang = IIf(DBDataReader.IsDBNull(3), Nothing, DBDataReader.GetValue(3))
                mvarNoiCap = IIf(DBDataReader.IsDBNull(4), "", DBDataReader.GetValue(4))
                mvarGhiChu = IIf(DBDataReader.IsDBNull(5), "", DBDataReader.GetValue(5))
                mvarPhanLoai = IIf(DBDataReader.IsDBNull(6), 0, DBDataReader.GetValue(6))
                mvarTen = IIf(DBDataReader.IsDBNull(7), "", DBDataReader.GetValue(7))
            End If


            DBDataReader.Close()
            DBCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    '
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        ' The same load on the OleDb connection ACCWork. The IsAccess argument is never read;
        ' passing it only selects this overload.
        Dim DBCmd As New System.Data.OleDb.OleDbCommand
        Dim DBDataReader As System.Data.OleDb.OleDbDataReader

        Try
            With DBCmd
                .CommandText = TableName & "_Load"
                .Connection = ACCWork
                .Parameters.Add("@mvarID", mvarID)

            End With
            DBCmd.CommandType = CommandType.StoredProcedure

            DBDataReader = DBCmd.ExecuteReader
            If DBDataReader.Read() Then
                mvarID = IIf(DBDataReader.IsDBNull(0), 0, DBDataReader.GetValue(0))
                mvarParent = IIf(DBDataReader.IsDBNull(1), 0, DBDataReader.GetValue(1))
                mvarSo = IIf(DBDataReader.IsDBNull(2), "", DBDataReader.GetValue(2))
                mvarNgayThang = IIf(DBDataReader.IsDBNull(3), Nothing, DBDataReader.GetValue(3))
                mvarNoiCap = IIf(DBDataReader.IsDBNull(4), "", DBDataReader.GetValue(4))
                mvarGhiChu = IIf(DBDataReader.IsDBNull(5), "", DBDataReader.GetValue(5))
                mvarPhanLoai = IIf(DBDataReader.IsDBNull(6), 0, DBDataReader.GetValue(6))
                mvarTen = IIf(DBDataReader.IsDBNull(7), "", DBDataReader.GetValue(7))
            End If

            DBDataReader.Close()
            DBCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Looks the record up by the current So through TableName_Load_BySo and fills the same eight
    ''' columns as Load. It returns True whether or not a row is found, so a caller has to check ID
    ''' to tell the cases apart. Errors return False without a message.
    ''' </summary>
    Function LoadBySo() As Boolean
        Dim DBCmd As New SqlClient.SqlCommand
        Dim DBDataReader As SqlClient.SqlDataReader

        Try
            With DBCmd
                .CommandText = TableName & "_Load_BySo"
                .Connection = DBWork
                .Parameters.Add("@mvarSo", mvarSo)

            End With
            DBCmd.CommandType = CommandType.StoredProcedure

            DBDataReader = DBCmd.ExecuteReader
            If DBDataReader.Read() Then
                mvarID = IIf(DBDataReader.IsDBNull(0), 0, DBDataReader.GetValue(0))
                mvarParent = IIf(DBDataReader.IsDBNull(1), 0, DBDataReader.GetValue(1))
                mvarSo = IIf(DBDataReader.IsDBNull(2), "", DBDataReader.GetValue(2))
                mvarNgayThang = IIf(DBDataReader.IsDBNull(3), Nothing, DBDataReader.GetValue(3))
                mvarNoiCap = IIf(DBDataReader.IsDBNull(4), "", DBDataReader.GetValue(4))
                mvarGhiChu = IIf(DBDataReader.IsDBNull(5), "", DBDataReader.GetValue(5))
                mvarPhanLoai = IIf(DBDataReader.IsDBNull(6), 0, DBDataReader.GetValue(6))
                mvarTen = IIf(DBDataReader.IsDBNull(7), "", DBDataReader.GetValue(7))
                DBDataReader.Close()
                Return True
            Else
                DBDataReader.Close()
                DBCmd = Nothing
                Return True
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The OleDb version of LoadBySo. It runs the same TableName_Load_BySo procedure on ACCWork,
    ''' returns True whether or not a row is found, and returns False silently on error.
    ''' </summary>
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Dim DBCmd As New System.Data.OleDb.OleDbCommand
        Dim DBDataReader As System.Data.OleDb.OleDbDataReader
        Try
            With DBCmd
                .CommandText = TableName & "_Load_BySo"
                .Connection = ACCWork
                .Parameters.Add("@mvarSo", mvarSo)

            End With
            DBCmd.CommandType = CommandType.StoredProcedure

            DBDataReader = DBCmd.ExecuteReader
            If DBDataReader.Read() Then
                mvarID = IIf(DBDataReader.IsDBNull(0), 0, DBDataReader.GetValue(0))
                mvarParent = IIf(DBDataReader.IsDBNull(1), 0, DBDataReader.GetValue(1))
                mvarSo = IIf(DBDataReader.IsDBNull(2), "", DBDataReader.GetValue(2))
                mvarNgayThang = IIf(DBDataReader.IsDBNull(3), Nothing, DBDataReader.GetValue(3))
                mvarNoiCap = IIf(DBDataReader.IsDBNull(4), "", DBDataReader.GetValue(4))
                mvarGhiChu = IIf(DBDataReader.IsDBNull(5), "", DBDataReader.GetValue(5))
                mvarPhanLoai = IIf(DBDataReader.IsDBNull(6), 0, DBDataReader.GetValue(6))
                mvarTen = IIf(DBDataReader.IsDBNull(7), "", DBDataReader.GetValue(7))
                DBDataReader.Close()
                Return True
            Else
                DBDataReader.Close()
                DBCmd = Nothing
                Return True
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    Overloads Overrides Function Save() As Boolean
        Dim DBCmd As New SqlClient.SqlCommand

        If mvarID = 0 Then
            DBCmd.CommandText = TableName & "_Insert"
            DBCmd.Parameters.Add("@mvarID", mvarID)
            DBCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            DBCmd.Parameters.Add("@mvarID", mvarID)
            DBCmd.CommandText = TableName & "_Update"
        End If

        With DBCmd
            .Connection = DBWork
        End With

        DBCmd.CommandType = CommandType.StoredProcedure
        DBCmd.Parameters.Add("@mvarParent", mvarParent)
        DBCmd.Parameters.Add("@mvarSo", mvarSo)
        DBCmd.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        DBCmd.Parameters.Add("@mvarNoiCap", mvarNoiCap)
        DBCmd.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        DBCmd.Parameters.Add("@mvarPhanLoai", mvarPhanLoai)
        DBCmd.Parameters.Add("@mvarTen", mvarTen)

        Try
            DBCmd.ExecuteNonQuery()
            ' The new key is read back only after an insert, so later calls to Save on the same
            ' object become updates. Example: an insert returning 57 leaves ID = 57, and the next
            ' Save runs the update procedure.
            If (mvarID = 0) Then
                mvarID = CType(DBCmd.Parameters("@mvarID").Value, Integer)
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        DBCmd = Nothing
    End Function
    '
    Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim DBCmd As New System.Data.OleDb.OleDbCommand
        Dim ACCCommand As System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then
            DBCmd.CommandText = TableName & "_Insert"
        Else
            DBCmd.Parameters.Add("@mvarID", mvarID)
            DBCmd.CommandText = TableName & "_Update"
        End If

        With DBCmd
            .Connection = ACCWork
        End With

        DBCmd.CommandType = CommandType.StoredProcedure
        DBCmd.Parameters.Add("@mvarParent", mvarParent)
        DBCmd.Parameters.Add("@mvarSo", mvarSo)
        DBCmd.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        DBCmd.Parameters.Add("@mvarNoiCap", mvarNoiCap)
        DBCmd.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        DBCmd.Parameters.Add("@mvarPhanLoai", mvarPhanLoai)
        DBCmd.Parameters.Add("@mvarTen", mvarTen)

        Try
            DBCmd.ExecuteNonQuery()
            If (mvarID = 0) Then
                ACCCommand = New System.Data.OleDb.OleDbCommand
                With ACCCommand
                    .Connection = ACCWork
                    ' SELECT @@IDENTITY on the same connection returns the last AutoNumber value
                    ' created on that connection, which is how an insert gets its new ID here.
                    .CommandText = "SELECT @@IDENTITY "
                    Try
                        mvarID = CInt(.ExecuteScalar())
                        ACCCommand = Nothing
                    Catch ex As Exception
                        ACCCommand = Nothing

                        ' If the insert worked but the key cannot be read, ID stays 0, the
                        ' function returns False, and a later Save would insert the row again.
                        MessageBox.Show(ex.Message.ToString + "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try
                End With
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        DBCmd = Nothing
    End Function

    
#End Region
#Region "Standard Events"


    ''' <summary>
    ''' The OK button is enabled as soon as any of the four text boxes holds visible text. Clearing
    ''' a box never disables it, and txtTen is not watched.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSo.TextChanged, txtNgayThang.TextChanged, txtNoiCap.TextChanged, txtGhiChu.TextChanged
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If

    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSo.KeyDown, txtNgayThang.KeyDown, txtNoiCap.KeyDown, txtGhiChu.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is turned into a Tab keystroke, so it moves focus to the next control in tab
            ' order instead of closing the dialog.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSo.GotFocus, txtNgayThang.GotFocus, txtNoiCap.GotFocus, txtGhiChu.GotFocus
        ' The late-bound sender must have ReadOnly and BackColor, which holds for the four
        ' TextBoxes wired here. Read-only boxes keep their colour.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSo.LostFocus, txtNgayThang.LostFocus, txtNoiCap.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
#End Region
#Region "Class constructors"
    '---------------------------------------------------
    ' Constructor (first time )
    '---------------------------------------------------

    Public Sub New()
        ' Sets the default table, so the procedures called are DATA_CHThongTinGiayTo_Load,
        ' _Insert, _Update and so on.
        mintCount = mintCount + 1
        Me.TableName = "DATA_CHThongTinGiayTo"
    End Sub

    Public Sub New(ByVal Table As String)
        mintCount = mintCount + 1
        Me.TableName = "DATA_CHThongTinGiayTo"
        ' The table given as an argument replaces the default, so every procedure name follows it.
        ' Example: Table "X" makes Save call X_Insert or X_Update.
        Me.TableName = Table
    End Sub

    '28/05/2014
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboPhanLoai.KeyPress
        ' A key that mLib.IsNumber rejects is marked as handled, so it never reaches the combo's
        ' text.
        If Not mLib.IsNumber(e) Then e.Handled = True
    End Sub


#End Region
#Region "Show (item or details) to a ListView"
    ''' <summary>
    ''' When given a ListView, this adds a new item and then one sub-item per column. The item
    ''' starts with one sub-item, so it ends with Columns.Count + 1 entries, enough for every index
    ''' used below. Any other argument is cast to a ListViewItem, which must already belong to a
    ''' ListView, because the column count is read from LvItem.ListView.
    ''' </summary>
    Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim LvItem As System.Windows.Forms.ListViewItem
            Dim LvControl As System.Windows.Forms.ListView
            If TypeOf Lv Is System.Windows.Forms.ListView Then

                LvControl = Lv
                LvItem = LvControl.Items.Add("")

                Dim I As Integer
                For I = 1 To LvControl.Columns.Count
                    LvItem.SubItems.Add("")
                Next

            Else

                LvItem = Lv

            End If

            With LvItem
                ' Tag keeps a reference to this object, so code that handles a selected row can
                ' get back to the object behind it.
                .Tag = Me
                ' One or two columns start with So; three or more start with Ten. No
                ' columns fill only Tag.
                Select Case LvItem.ListView.Columns.Count
                    Case 1
                        .Text = mvarSo

                    Case 2
                        .Text = mvarSo
                        ' The Date is converted to text with the current culture's format, and a
                        ' default Date shows as that culture's form of 1/1/0001.
                        .SubItems(1).Text = mvarNgayThang

                    Case 3
                        .Text = mvarTen
                        .SubItems(1).Text = mvarSo
                        .SubItems(2).Text = mvarNgayThang

                    Case Is >= 4
                        .Text = mvarTen
                        .SubItems(1).Text = mvarSo
                        .SubItems(2).Text = mvarNgayThang
                        .SubItems(3).Text = mvarNoiCap
                End Select

            End With

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites an existing row in place, either the item at index nPos or the ListViewItem passed
    ''' in. The row must already have as many sub-items as the column count needs, otherwise the
    ''' index error is caught, shown, and False is returned.
    ''' </summary>
    Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim LvItem As System.Windows.Forms.ListViewItem
            Dim LvControl As System.Windows.Forms.ListView

            If TypeOf Lv Is System.Windows.Forms.ListView Then
                LvControl = Lv
                LvItem = LvControl.Items.Item(nPos)
            Else
                LvItem = Lv

            End If

            With LvItem
                .Tag = Me
                ' The column mapping is the same as in the overload above: one or two columns
                ' start with So, three or more start with Ten, and columns past the fourth are
                ' left empty.
                Select Case LvItem.ListView.Columns.Count
                    Case 1
                        .Text = mvarSo

                    Case 2
                        .Text = mvarSo
                        .SubItems(1).Text = mvarNgayThang

                    Case 3
                        .Text = mvarTen
                        .SubItems(1).Text = mvarSo
                        .SubItems(2).Text = mvarNgayThang

                    Case Is >= 4
                        .Text = mvarTen
                        .SubItems(1).Text = mvarSo
                        .SubItems(2).Text = mvarNgayThang
                        .SubItems(3).Text = mvarNoiCap
                End Select

            End With

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region
#Region "Copy object"
    ''' <summary>
    ''' Returns a field-by-field shallow copy with ID reset to 0. Saving the copy therefore always
    ''' inserts a new row and gives the copy its own key, leaving the original row untouched. On
    ''' error the message is shown and Nothing is returned.
    ''' </summary>
    Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BLThongTinGiayTo
        Try
            Copy = New BLThongTinGiayTo

            ' MemberwiseClone runs no constructor, so only the New on the line above raises
            ' mintCount. The clone shares the string values and control references of the
            ' original.
            Copy = CType(Me.MemberwiseClone(), BLThongTinGiayTo)
            Copy.ID = 0                   ' 05/08/2005

            ' Save copied object to DB
            If IsSave = True Then
                ' IsAccess picks the store: False saves through SQL Server, True through OleDb.
                ' The save result is not passed on to the caller.
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' An unsaved object, with ID 0, counts as already deleted and returns True. Otherwise
    ''' TableName_Delete runs with the ID. A failure shows a message and leads to a False return.
    ''' </summary>
    Overrides Function Delete() As Boolean
        Dim DBCmd As New SqlClient.SqlCommand

        If mvarID = 0 Then
            Return True
        Else
            DBCmd = New SqlClient.SqlCommand
            DBCmd.CommandText = TableName & "_Delete"
            DBCmd.Connection = DBWork()
            DBCmd.CommandType = CommandType.StoredProcedure
            DBCmd.Parameters.Add("@mvarID", mvarID)

            Try
                DBCmd.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            DBCmd = Nothing
        End If
    End Function
    '
    Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim DBCmd As New System.Data.OleDb.OleDbCommand

        If mvarID = 0 Then
            Return True
        Else
            DBCmd = New System.Data.OleDb.OleDbCommand
            DBCmd.CommandText = TableName & "_Delete"
            DBCmd.Connection = ACCWork()
            DBCmd.CommandType = CommandType.StoredProcedure
            DBCmd.Parameters.Add("@mvarID", mvarID)

            Try
                DBCmd.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            DBCmd = Nothing
        End If
    End Function


    ''' <summary>
    ''' Passes Parent to TableName_Delete_ByParent. The guard checks ID, not Parent, so an object
    ''' with ID 0 returns True without running the procedure, whatever Parent holds.
    ''' </summary>
    Function DeleteByParent() As Boolean
        Dim DBCmd As New SqlClient.SqlCommand

        If mvarID = 0 Then
            Return True
        Else
            DBCmd = New SqlClient.SqlCommand
            DBCmd.CommandText = TableName & "_Delete_ByParent"
            DBCmd.Connection = DBWork()
            DBCmd.CommandType = CommandType.StoredProcedure
            DBCmd.Parameters.Add("@mvarParent", mvarParent)

            Try
                DBCmd.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            DBCmd = Nothing
        End If
    End Function
    '
    Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim DBCmd As New System.Data.OleDb.OleDbCommand

        If mvarID = 0 Then
            Return True
        Else
            DBCmd = New System.Data.OleDb.OleDbCommand
            DBCmd.CommandText = TableName & "_Delete_ByParent"
            DBCmd.Connection = ACCWork()
            DBCmd.CommandType = CommandType.StoredProcedure
            DBCmd.Parameters.Add("@mvarParent", mvarParent)

            Try
                DBCmd.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            DBCmd = Nothing
        End If
    End Function

#End Region

    ''' <summary>
    ''' These values are the numbers stored in PhanLoai. ShowObject maps value n to combo index n -
    ''' 1, so BLChungMinhThu (1) selects index 0 and BLKhac (6) selects index 5.
    ''' </summary>
    Enum TypePhanLoaiGiayTo
        BLChungMinhThu = 1
        BLHoChieuPhoThong = 2
        BLHoChieuCongVu = 3
        BLDangKyKinhDoanh = 4
        BLDangKyThue = 5
        BLKhac = 6
    End Enum

End Class
