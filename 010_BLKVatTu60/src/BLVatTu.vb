' Holds one record's fields, binds them to the text boxes of a dialog form, and reads and writes
' them through stored procedures whose names are built from TableName plus a suffix. Each database
' method has two overloads: the parameterless one uses a SqlCommand on DBWork, and the Boolean one
' uses an OleDbCommand on ACCWork. The Boolean value itself is never read; it only selects the
' overload. SetControlToObject must run before ShowObject, TakeObject or ResetControls. Save
' writes this record first, then every object in mvarCacVatTuCauThanh with its Parent set to the
' new or existing ID.
Imports System.Data.SqlClient

Public Class BLVatTu
    Inherits BLData60.BNHBaseDataClass


    ''' <summary>
    ''' Shared by all instances of the class. It is incremented in each constructor call and is not
    ''' decremented anywhere in this class.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' These text box fields stay Nothing until SetControlToObject copies the form's controls into
    ''' them. Because they are WithEvents, the key and focus handlers at the bottom attach to
    ''' whichever boxes are assigned. Calling ShowObject, TakeObject or ResetControls before binding
    ''' throws, and the error is caught and shown.
    ''' </summary>
    Private WithEvents txtNhomHang As System.Windows.Forms.TextBox
    Private WithEvents txtMa As System.Windows.Forms.TextBox
    Private WithEvents txtTen As System.Windows.Forms.TextBox
    Private WithEvents txtTenNN As System.Windows.Forms.TextBox
    Private WithEvents txtQuyCach As System.Windows.Forms.TextBox
    Private WithEvents txtQuyCachNN As System.Windows.Forms.TextBox
    Private WithEvents txtDonViTinh As System.Windows.Forms.TextBox
    Private WithEvents txtDonViTinh2 As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu1 As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu2 As System.Windows.Forms.TextBox

#Region "Member variables"
    ''' <summary>
    ''' Zero means the record is not stored yet. Save sends Insert when it is 0 and Update
    ''' otherwise. Delete and DeleteByParent return True without touching the database when it is 0.
    ''' </summary>
    Dim mvarID As Integer
    ''' <summary>
    ''' ID of the owning record, 0 by default. A parent's Save overwrites this value on each child
    ''' before saving that child.
    ''' </summary>
    Dim mvarParent As Integer
    Dim mvarNhomHang As New LorreVia.BLNhomHang
    Dim mvarMa As String
    Dim mvarTen As String
    Dim mvarTenNN As String
    Dim mvarQuyCach As String
    Dim mvarQuyCachNN As String
    Dim mvarDonViTinh As String
    Dim mvarDonViTinh2 As String
    Dim mvarGhiChu1 As String
    Dim mvarGhiChu2 As String
    ''' <summary>
    ''' Child records belonging to this one. LoadByMa replaces the contents through LoadByParent,
    ''' while LoadAllCacVatTuCauThanh appends to it. Save walks it after writing this record.
    ''' </summary>
    Dim mvarCacVatTuCauThanh As New BLColVatTu
#End Region

#Region "Properties"
    ''' <summary>
    ''' Returns the collection object itself, so items a caller adds to it are written by the next
    ''' Save.
    ''' </summary>
    Property CacVatTuCauThanh() As BLColVatTu
        Get
            CacVatTuCauThanh = mvarCacVatTuCauThanh
        End Get
        Set(ByVal Value As BLColVatTu)
            mvarCacVatTuCauThanh = Value
        End Set
    End Property

    Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Property NhomHang() As LorreVia.BLNhomHang
        Get
            NhomHang = mvarNhomHang
        End Get
        Set(ByVal Value As LorreVia.BLNhomHang)
            mvarNhomHang = Value
        End Set
    End Property

    Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property

    Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    Property TenNN() As String
        Get
            TenNN = mvarTenNN
        End Get
        Set(ByVal Value As String)
            mvarTenNN = Value
        End Set
    End Property

    Property QuyCach() As String
        Get
            QuyCach = mvarQuyCach
        End Get
        Set(ByVal Value As String)
            mvarQuyCach = Value
        End Set
    End Property

    Property QuyCachNN() As String
        Get
            QuyCachNN = mvarQuyCachNN
        End Get
        Set(ByVal Value As String)
            mvarQuyCachNN = Value
        End Set
    End Property

    Property DonViTinh() As String
        Get
            DonViTinh = mvarDonViTinh
        End Get
        Set(ByVal Value As String)
            mvarDonViTinh = Value
        End Set
    End Property

    Property DonViTinh2() As String
        Get
            DonViTinh2 = mvarDonViTinh2
        End Get
        Set(ByVal Value As String)
            mvarDonViTinh2 = Value
        End Set
    End Property

    Property GhiChu1() As String
        Get
            GhiChu1 = mvarGhiChu1
        End Get
        Set(ByVal Value As String)
            mvarGhiChu1 = Value
        End Set
    End Property

    Property GhiChu2() As String
        Get
            GhiChu2 = mvarGhiChu2
        End Get
        Set(ByVal Value As String)
            mvarGhiChu2 = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The mForm argument is not used; the boxes cleared are those bound earlier by
    ''' SetControlToObject. txtNhomHang is left as it is.
    ''' </summary>
    Public Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            Me.txtMa.Text = ""
            Me.txtTen.Text = ""
            Me.txtTenNN.Text = ""
            Me.txtQuyCach.Text = ""
            Me.txtQuyCachNN.Text = ""
            Me.txtDonViTinh.Text = ""
            Me.txtDonViTinh2.Text = ""
            Me.txtGhiChu1.Text = ""
            Me.txtGhiChu2.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates a frmVatTu dialog, binds its boxes, fills them and shows it modally. Only on OK are
    ''' the edited values copied back into the fields, and nothing is written to the database here.
    ''' Returns False on cancel or on an error.
    ''' </summary>
    Public Function Show(Optional ByVal frmCaption As String = "") As Boolean
        Dim dlg As New frmVatTu
        Try
            If Trim(frmCaption) <> "" Then dlg.Text = frmCaption
            ' Binding must come before ShowObject, which writes into the bound boxes.
            Me.SetControlToObject(dlg)

            Me.ShowObject()
            dlg.ShowDialog()

            ' On any other result the fields keep their previous values, because TakeObject is
            ' skipped.
            If dlg.DialogResult = DialogResult.OK Then
                Me.TakeObject()
                Show = True
            Else
                Show = False
            End If
            ' Setting dlg to Nothing after disposing it keeps the Finally block from disposing it
            ' again. On an exception, the Finally block does the disposal.
            dlg.Dispose()
            dlg = Nothing
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return False
        Finally
            If dlg IsNot Nothing Then dlg.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' mForm is typed Object, so each member access is resolved at run time. If the form lacks one
    ''' of these names, the exception is caught and False is returned, while the assignments made
    ''' before it remain.
    ''' </summary>
    Public Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            Me.txtNhomHang = mForm.txtNhomHang
            Me.txtMa = mForm.txtMa
            Me.txtTen = mForm.txtTen
            Me.txtTenNN = mForm.txtTenNN
            Me.txtQuyCach = mForm.txtQuyCach
            Me.txtQuyCachNN = mForm.txtQuyCachNN
            Me.txtDonViTinh = mForm.txtDonViTinh
            Me.txtDonViTinh2 = mForm.txtDonViTinh2
            Me.txtGhiChu1 = mForm.txtGhiChu1
            Me.txtGhiChu2 = mForm.txtGhiChu2
            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' txtNhomHang shows the group's Ten, which is filled only after the group has been loaded. The
    ''' other boxes receive the plain field values, which start as "" from the constructor.
    ''' </summary>
    Public Function ShowObject() As Boolean
        Try
            Me.txtNhomHang.Text = Me.mvarNhomHang.Ten
            Me.txtMa.Text = Me.mvarMa
            Me.txtTen.Text = Me.mvarTen
            Me.txtTenNN.Text = Me.mvarTenNN
            Me.txtQuyCach.Text = Me.mvarQuyCach
            Me.txtQuyCachNN.Text = Me.mvarQuyCachNN
            Me.txtDonViTinh.Text = Me.mvarDonViTinh
            Me.txtDonViTinh2.Text = Me.mvarDonViTinh2
            Me.txtGhiChu1.Text = Me.mvarGhiChu1
            Me.txtGhiChu2.Text = Me.mvarGhiChu2

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each box's text is trimmed before storing, so "  AB " becomes "AB". txtNhomHang is not read
    ''' back, so the dialog does not change the group. After a caught exception, no Return runs and
    ''' the Boolean result is False.
    ''' </summary>
    Public Function TakeObject() As Boolean
        Try
            Me.mvarMa = txtMa.Text.Trim
            Me.mvarTen = txtTen.Text.Trim
            Me.mvarTenNN = txtTenNN.Text.Trim
            Me.mvarQuyCach = txtQuyCach.Text.Trim
            Me.mvarQuyCachNN = txtQuyCachNN.Text.Trim
            Me.mvarDonViTinh = txtDonViTinh.Text.Trim
            Me.mvarDonViTinh2 = txtDonViTinh2.Text.Trim
            Me.mvarGhiChu1 = txtGhiChu1.Text.Trim
            Me.mvarGhiChu2 = txtGhiChu2.Text.Trim
            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Function

    Public Overrides Function Load() As Boolean
        Try
            Dim mSQL As String
            mSQL = Me.TableName & "_Load"

            Dim db As New SqlClient.SqlCommand
            db.CommandText = mSQL
            db.Connection = Me.DBWork
            db.Parameters.AddWithValue("@mvarID", mvarID)

            db.CommandType = CommandType.StoredProcedure
            Dim dbReader As SqlClient.SqlDataReader
            dbReader = db.ExecuteReader

            If dbReader.Read Then
                ' IIf evaluates both branches, and GetValue on a NULL column returns DBNull
                ' without throwing, so NULL maps to 0 or "". For example, a NULL column 2 gives
                ' mvarMa = "".
                mvarID = IIf(dbReader.IsDBNull(0), 0, dbReader.GetValue(0))
                mvarParent = IIf(dbReader.IsDBNull(1), 0, dbReader.GetValue(1))
                mvarMa = IIf(dbReader.IsDBNull(2), "", dbReader.GetValue(2))
                mvarTen = IIf(dbReader.IsDBNull(3), "", dbReader.GetValue(3))
                mvarTenNN = IIf(dbReader.IsDBNull(4), "", dbReader.GetValue(4))
                mvarQuyCach = IIf(dbReader.IsDBNull(5), "", dbReader.GetValue(5))
                mvarQuyCachNN = IIf(dbReader.IsDBNull(6), "", dbReader.GetValue(6))
                mvarDonViTinh = IIf(dbReader.IsDBNull(7), "", dbReader.GetValue(7))
                mvarDonViTinh2 = IIf(dbReader.IsDBNull(8), "", dbReader.GetValue(8))
                mvarGhiChu1 = IIf(dbReader.IsDBNull(9), "", dbReader.GetValue(9))
                mvarGhiChu2 = IIf(dbReader.IsDBNull(10), "", dbReader.GetValue(10))
                mvarNhomHang.ID = IIf(dbReader.IsDBNull(11), 0, dbReader.GetValue(11))
            End If
            ' The reader is closed before the group loads, because the group is given this same
            ' DBWork connection. A SqlConnection with an open reader rejects another command
            ' unless multiple active result sets are enabled.
            dbReader.Close()
            ' The group is given this object's IO method and connection so it reads from the same
            ' database.
            Me.mvarNhomHang.DataIOMethod = Me.DataIOMethod
            Me.mvarNhomHang.DBWork = Me.DBWork
            Me.mvarNhomHang.Load()
            Load = True
            db = Nothing
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
''' <summary>
''' The same column layout as the SQL Server Load, read through OLE DB on ACCWork. The group still
''' receives DBWork and is then loaded through its Boolean overload.
''' </summary>
Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mSQL As String
            mSQL = Me.TableName & "_Load"

            Dim db As New OleDb.OleDbCommand
            db.CommandText = mSQL
            db.Connection = Me.ACCWork
            ' OLE DB binds parameters by position, not by name, so the procedure must take the ID
            ' as its first parameter.
            db.Parameters.AddWithValue("@mvarID", mvarID)

            db.CommandType = CommandType.StoredProcedure
            Dim dbReader As OleDb.OleDbDataReader
            dbReader = db.ExecuteReader

            If dbReader.Read Then
                mvarID = IIf(dbReader.IsDBNull(0), 0, dbReader.GetValue(0))
                mvarParent = IIf(dbReader.IsDBNull(1), 0, dbReader.GetValue(1))
                mvarMa = IIf(dbReader.IsDBNull(2), "", dbReader.GetValue(2))
                mvarTen = IIf(dbReader.IsDBNull(3), "", dbReader.GetValue(3))
                mvarTenNN = IIf(dbReader.IsDBNull(4), "", dbReader.GetValue(4))
                mvarQuyCach = IIf(dbReader.IsDBNull(5), "", dbReader.GetValue(5))
                mvarQuyCachNN = IIf(dbReader.IsDBNull(6), "", dbReader.GetValue(6))
                mvarDonViTinh = IIf(dbReader.IsDBNull(7), "", dbReader.GetValue(7))
                mvarDonViTinh2 = IIf(dbReader.IsDBNull(8), "", dbReader.GetValue(8))
                mvarGhiChu1 = IIf(dbReader.IsDBNull(9), "", dbReader.GetValue(9))
                mvarGhiChu2 = IIf(dbReader.IsDBNull(10), "", dbReader.GetValue(10))
                mvarNhomHang.ID = IIf(dbReader.IsDBNull(11), 0, dbReader.GetValue(11))
            End If
            dbReader.Close()
            Me.mvarNhomHang.DataIOMethod = Me.DataIOMethod
            Me.mvarNhomHang.DBWork = Me.DBWork
            Me.mvarNhomHang.Load(True)
            Load = True
            db = Nothing
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks the record up by mvarMa, which the caller sets beforehand. After the row is read,
    ''' mvarID holds the found record's ID, and that ID is then used to load the components. If no
    ''' row matches, mvarID keeps its previous value, often 0.
    ''' </summary>
    Public Overloads Function LoadByMa() As Boolean
        Try
            Dim mSQL As String
            mSQL = Me.TableName & "_Load_ByMa"

            Dim db As New SqlClient.SqlCommand
            db.CommandText = mSQL
            db.Connection = Me.DBWork
            db.Parameters.AddWithValue("@mvarMa", mvarMa)

            db.CommandType = CommandType.StoredProcedure
            Dim dbReader As SqlClient.SqlDataReader
            dbReader = db.ExecuteReader

            If dbReader.Read Then
                mvarID = IIf(dbReader.IsDBNull(0), 0, dbReader.GetValue(0))
                mvarParent = IIf(dbReader.IsDBNull(1), 0, dbReader.GetValue(1))
                mvarMa = IIf(dbReader.IsDBNull(2), "", dbReader.GetValue(2))
                mvarTen = IIf(dbReader.IsDBNull(3), "", dbReader.GetValue(3))
                mvarTenNN = IIf(dbReader.IsDBNull(4), "", dbReader.GetValue(4))
                mvarQuyCach = IIf(dbReader.IsDBNull(5), "", dbReader.GetValue(5))
                mvarQuyCachNN = IIf(dbReader.IsDBNull(6), "", dbReader.GetValue(6))
                mvarDonViTinh = IIf(dbReader.IsDBNull(7), "", dbReader.GetValue(7))
                mvarDonViTinh2 = IIf(dbReader.IsDBNull(8), "", dbReader.GetValue(8))
                mvarGhiChu1 = IIf(dbReader.IsDBNull(9), "", dbReader.GetValue(9))
                mvarGhiChu2 = IIf(dbReader.IsDBNull(10), "", dbReader.GetValue(10))
                mvarNhomHang.ID = IIf(dbReader.IsDBNull(11), 0, dbReader.GetValue(11))
            End If
            dbReader.Close()
            Me.mvarNhomHang.DataIOMethod = Me.DataIOMethod
            Me.mvarNhomHang.DBWork = Me.DBWork
            Me.mvarNhomHang.Load()

            'thêm vật tư cấu thành
            Me.mvarCacVatTuCauThanh.DataIOMethod = Me.DataIOMethod
            Me.mvarCacVatTuCauThanh.DBWork = Me.DBWork
            ' LoadByParent receives the ID just read, so the collection holds the children of the
            ' record that was found.
            Me.mvarCacVatTuCauThanh.LoadByParent(mvarID)

            db = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
''' <summary>
''' This OLE DB variant reads the same row and loads the group, but it does not fill
''' mvarCacVatTuCauThanh. On an exception, the message is shown and the result is False.
''' </summary>
Public Overloads Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mSQL As String
            mSQL = Me.TableName & "_Load_ByMa"

            Dim db As New OleDb.OleDbCommand
            db.CommandText = mSQL
            db.Connection = Me.ACCWork
            db.Parameters.AddWithValue("@mvarMa", mvarMa)

            db.CommandType = CommandType.StoredProcedure
            Dim dbReader As OleDb.OleDbDataReader
            dbReader = db.ExecuteReader

            If dbReader.Read Then
                mvarID = IIf(dbReader.IsDBNull(0), 0, dbReader.GetValue(0))
                mvarParent = IIf(dbReader.IsDBNull(1), 0, dbReader.GetValue(1))
                mvarMa = IIf(dbReader.IsDBNull(2), "", dbReader.GetValue(2))
                mvarTen = IIf(dbReader.IsDBNull(3), "", dbReader.GetValue(3))
                mvarTenNN = IIf(dbReader.IsDBNull(4), "", dbReader.GetValue(4))
                mvarQuyCach = IIf(dbReader.IsDBNull(5), "", dbReader.GetValue(5))
                mvarQuyCachNN = IIf(dbReader.IsDBNull(6), "", dbReader.GetValue(6))
                mvarDonViTinh = IIf(dbReader.IsDBNull(7), "", dbReader.GetValue(7))
                mvarDonViTinh2 = IIf(dbReader.IsDBNull(8), "", dbReader.GetValue(8))
                mvarGhiChu1 = IIf(dbReader.IsDBNull(9), "", dbReader.GetValue(9))
                mvarGhiChu2 = IIf(dbReader.IsDBNull(10), "", dbReader.GetValue(10))
                mvarNhomHang.ID = IIf(dbReader.IsDBNull(11), 0, dbReader.GetValue(11))
            End If
            dbReader.Close()
            Me.mvarNhomHang.DataIOMethod = Me.DataIOMethod
            Me.mvarNhomHang.DBWork = Me.DBWork
            Me.mvarNhomHang.Load(True)

            db = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Dim db As New SqlClient.SqlCommand

        ' Example: a new object with ID 0 inserts a row. If the procedure returns 57 in @mvarID,
        ' mvarID becomes 57, and each child is saved with Parent 57.
        If mvarID = 0 Then
            db.CommandText = Me.TableName & "_Insert"
            db.Parameters.AddWithValue("@mvarID", mvarID)
            db.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            db.Parameters.AddWithValue("@mvarID", mvarID)
            db.CommandText = Me.TableName & "_Update"
        End If

        db.Connection = Me.DBWork
        db.CommandType = CommandType.StoredProcedure

        db.Parameters.AddWithValue("@mvarParent", mvarParent)
        db.Parameters.AddWithValue("@mvarMa", mvarMa)
        db.Parameters.AddWithValue("@mvarTen", mvarTen)
        db.Parameters.AddWithValue("@mvarTenNN", mvarTenNN)
        db.Parameters.AddWithValue("@mvarQuyCach", mvarQuyCach)
        db.Parameters.AddWithValue("@mvarQuyCachNN", mvarQuyCachNN)
        db.Parameters.AddWithValue("@mvarDonViTinh", mvarDonViTinh)
        db.Parameters.AddWithValue("@mvarDonViTinh2", mvarDonViTinh2)
        db.Parameters.AddWithValue("@mvarGhiChu1", mvarGhiChu1)
        db.Parameters.AddWithValue("@mvarGhiChu2", mvarGhiChu2)
        db.Parameters.AddWithValue("@mvarNhomHang", mvarNhomHang.ID)
        Try
            db.ExecuteNonQuery()
            If mvarID = 0 Then
                ' The output value comes back as Object and is converted implicitly to Integer.
                mvarID = db.Parameters("@mvarID").Value
            End If
            'ghi các vật tư cấu thành
            Dim VTCT As BLVatTu

            ' Children are saved only after this record's ID is known, because each needs it as
            ' Parent. Each child shows its own errors, and its result does not change the True
            ' returned here.
            For Each VTCT In mvarCacVatTuCauThanh
                VTCT.Parent = Me.mvarID

                VTCT.Save()
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
''' <summary>
''' The OLE DB counterpart of Save, running on ACCWork. The output parameter is added for inserts as
''' well, but the new ID is read by the separate query below.
''' </summary>
Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim db As New OleDb.OleDbCommand

        If mvarID = 0 Then
            db.CommandText = Me.TableName & "_Insert"
            db.Parameters.AddWithValue("@mvarID", mvarID)
            db.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            db.Parameters.AddWithValue("@mvarID", mvarID)
            db.CommandText = Me.TableName & "_Update"
        End If

        db.Connection = Me.ACCWork
        db.CommandType = CommandType.StoredProcedure

        ' With OLE DB positional binding, the order of these AddWithValue calls must match the
        ' procedure's parameter order.
        db.Parameters.AddWithValue("@mvarParent", mvarParent)
        db.Parameters.AddWithValue("@mvarMa", mvarMa)
        db.Parameters.AddWithValue("@mvarTen", mvarTen)
        db.Parameters.AddWithValue("@mvarTenNN", mvarTenNN)
        db.Parameters.AddWithValue("@mvarQuyCach", mvarQuyCach)
        db.Parameters.AddWithValue("@mvarQuyCachNN", mvarQuyCachNN)
        db.Parameters.AddWithValue("@mvarDonViTinh", mvarDonViTinh)
        db.Parameters.AddWithValue("@mvarDonViTinh2", mvarDonViTinh2)
        db.Parameters.AddWithValue("@mvarGhiChu1", mvarGhiChu1)
        db.Parameters.AddWithValue("@mvarGhiChu2", mvarGhiChu2)
        db.Parameters.AddWithValue("@mvarNhomHang", mvarNhomHang.ID)
        Try
            db.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim db1 As New OleDb.OleDbCommand
                Try
                    ' The new key is read with SELECT @@IDENTITY, not from the output parameter.
                    ' The query must run on the same ACCWork connection right after the insert,
                    ' because @@IDENTITY is tracked per connection. If it fails, the error is
                    ' shown, mvarID stays 0, and Save returns False without saving the components.
                    db1.CommandText = "SELECT @@IDENTITY"
                    db1.Connection = Me.ACCWork
                    mvarID = db1.ExecuteScalar
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
                db1 = Nothing
            End If
            'ghi các vật tư cấu thành
            Dim VTCT As BLVatTu

            ' Children are saved through the same OLE DB overload, so the whole tree of components
            ' goes to ACCWork.
            For Each VTCT In mvarCacVatTuCauThanh
                VTCT.Parent = Me.mvarID

                VTCT.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Pressing Enter in any bound box sends a Tab keystroke, which moves focus to the next control
    ''' in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtMa.KeyDown, txtTen.KeyDown, txtTenNN.KeyDown, txtQuyCach.KeyDown, txtQuyCachNN.KeyDown, txtDonViTinh.KeyDown, txtDonViTinh2.KeyDown, txtGhiChu1.KeyDown, txtGhiChu2.KeyDown, txtNhomHang.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.GotFocus, txtTen.GotFocus, txtTenNN.GotFocus, txtQuyCach.GotFocus, txtQuyCachNN.GotFocus, txtDonViTinh.GotFocus, txtDonViTinh2.GotFocus, txtGhiChu1.GotFocus, txtGhiChu2.GotFocus, txtNhomHang.GotFocus
        ' sender is late-bound. Read-only boxes keep their colour, and editable ones turn yellow
        ' while focused.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.LostFocus, txtTen.LostFocus, txtTenNN.LostFocus, txtQuyCach.LostFocus, txtQuyCachNN.LostFocus, txtDonViTinh.LostFocus, txtDonViTinh2.LostFocus, txtGhiChu1.LostFocus, txtGhiChu2.LostFocus, txtNhomHang.LostFocus
        ' Editable boxes are reset to white, not to whatever colour they had before gaining focus.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub


    ''' <summary>
    ''' All string fields start as "", so ShowObject or Save before any Load send empty strings
    ''' rather than Nothing. ID and Parent start at 0, so the first Save inserts. TableName fixes
    ''' the procedure names, for example DMUC_CHVatTu_Load.
    ''' </summary>
    Public Sub New()
        mintCount = mintCount + 1
        ' Quá trình xử lý của hàm New của class truy nhập CSDL
        mvarDonViTinh = ""
        mvarDonViTinh2 = ""
        mvarGhiChu1 = ""
        mvarGhiChu2 = ""
        mvarMa = ""
        mvarQuyCach = ""
        mvarQuyCachNN = ""
        mvarTen = ""
        mvarTenNN = ""

        Me.TableName = "DMUC_CHVatTu"
        ' Kết thúc quá trình xủ lý của hàm New của class truy nhập CSDL
    End Sub


    ''' <summary>
    ''' Lv may be a ListView, which gets a new row, or a ListViewItem, which is overwritten in
    ''' place. The item stores this object in Tag, so a selected row leads back to it. Any other
    ''' type fails the cast and is caught, and the function returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim lvItem As System.Windows.Forms.ListViewItem
            Dim ilv As ListView
            If TypeOf Lv Is ListView Then
                Dim i As Integer
                ilv = Lv
                lvItem = ilv.Items.Add("")
                ' An item's own text is SubItems(0), so adding Columns.Count blanks gives Count +
                ' 1 subitems. With 4 columns that is 5, and indices 1 to 3 are written below.
                For i = 1 To ilv.Columns.Count
                    lvItem.SubItems.Add("")
                Next
            Else
                lvItem = Lv
                ilv = lvItem.ListView
            End If

            With lvItem
                ' The column count picks the layout: 1 shows the name; 2 shows code and name; 3
                ' adds the unit; 4 or more show code, name, specification and unit.
                Select Case ilv.Columns.Count
                    Case 1
                        .Text = Me.mvarTen
                    Case 2
                        .Text = Me.mvarMa
                        .SubItems(1).Text = Me.mvarTen
                    Case 3
                        .Text = Me.mvarMa
                        .SubItems(1).Text = Me.mvarTen
                        .SubItems(2).Text = Me.mvarDonViTinh
                    ' Only the first four columns are filled; any further columns keep the blank
                    ' text added above.
                    Case Is >= 4
                        .Text = Me.mvarMa
                        .SubItems(1).Text = Me.mvarTen
                        .SubItems(2).Text = Me.mvarQuyCach
                        .SubItems(3).Text = Me.mvarDonViTinh
                End Select
                .Tag = Me
            End With
            lvItem = Nothing
            ilv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Overwrites the existing row at index nPos, which must already have enough subitems for the
    ''' column count. An out-of-range nPos throws, and the error is caught. When Lv is an item, nPos
    ''' is ignored.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim lvItem As System.Windows.Forms.ListViewItem
            Dim ilv As ListView

            If TypeOf Lv Is ListView Then
                ilv = Lv
                lvItem = ilv.Items(nPos)
            Else
                lvItem = Lv
                ilv = lvItem.ListView
            End If

            With lvItem
                Select Case ilv.Columns.Count
                    Case 1
                        .Text = Me.mvarTen
                    Case 2
                        .Text = Me.mvarMa
                        .SubItems(1).Text = Me.mvarTen
                    Case 3
                        .Text = Me.mvarMa
                        .SubItems(1).Text = Me.mvarTen
                        .SubItems(2).Text = Me.mvarDonViTinh
                    Case Is >= 4
                        .Text = Me.mvarMa
                        .SubItems(1).Text = Me.mvarTen
                        .SubItems(2).Text = Me.mvarQuyCach
                        .SubItems(3).Text = Me.mvarDonViTinh
                End Select
                .Tag = Me
            End With
            lvItem = Nothing
            ilv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs TableName_Delete for this ID and leaves the fields and child collection untouched. On
    ''' an error the message is shown and the result is False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim db As New SqlClient.SqlCommand

        If mvarID = 0 Then Return True

        db = New SqlClient.SqlCommand
        db.CommandText = Me.TableName & "_Delete"
        db.Connection = Me.DBWork
        db.CommandType = CommandType.StoredProcedure
        db.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            db.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        db = Nothing
    End Function

    ''' <summary>
    ''' Runs TableName_Delete_ByParent, passing mvarParent rather than mvarID. The early return
    ''' still depends on mvarID being 0.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim db As New SqlClient.SqlCommand

        If mvarID = 0 Then Return True

        db = New SqlClient.SqlCommand
        db.CommandText = Me.TableName & "_Delete_ByParent"
        db.Connection = Me.DBWork
        db.CommandType = CommandType.StoredProcedure
        db.Parameters.AddWithValue("@mvarParent", mvarParent)

        Try
            db.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        db = Nothing
    End Function

    ''' <summary>
    ''' Returns Ten, so lists and combo boxes that display objects show this field.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen
    End Function

    Public Overloads Function LoadAllCacVatTuCauThanh() As Boolean
        Try
            Dim mSQL As String
            mSQL = Me.TableName & "_Load_AllChildrent"

            Dim db As New SqlClient.SqlCommand
            db.CommandText = mSQL
            db.Connection = Me.DBWork

            db.Parameters.AddWithValue("@mvarParent", mvarID)
            db.CommandType = CommandType.StoredProcedure
            Dim dbReader As SqlClient.SqlDataReader

            Dim objVatTu As BLVatTu

            ' All rows are buffered before any object is built, because each child's group Load
            ' below needs the DBWork connection while the reader would otherwise still be open.
            dbReader = db.ExecuteReader
            Dim lst As New ArrayList
            Do While dbReader.Read
                ' A fresh array is sized to the field count for each row, so every list entry
                ' keeps its own values.
                Dim vals(dbReader.FieldCount - 1) As Object
                dbReader.GetValues(vals)
                lst.Add(vals)
                vals = Nothing
            Loop
            dbReader.Close()

            For Each rowObj In lst
                objVatTu = New BLVatTu
                objVatTu.TableName = Me.TableName
                objVatTu.DBWork = Me.DBWork
                objVatTu.ACCWork = Me.ACCWork
                objVatTu.DataIOMethod = Me.DataIOMethod
                objVatTu.Title = Me.Title
                ' ID, Parent and the group ID are converted without a DBNull check. The text
                ' columns go through ToString, which turns DBNull into "" before trimming.
                objVatTu.ID = rowObj(0)
                objVatTu.Parent = rowObj(1)
                objVatTu.Ma = rowObj(2).ToString.Trim
                objVatTu.Ten = rowObj(3).ToString.Trim
                objVatTu.TenNN = rowObj(4).ToString.Trim
                objVatTu.QuyCach = rowObj(5).ToString.Trim
                objVatTu.QuyCachNN = rowObj(6).ToString.Trim
                objVatTu.DonViTinh = rowObj(7).ToString.Trim
                objVatTu.DonViTinh2 = rowObj(8).ToString.Trim
                objVatTu.GhiChu1 = rowObj(9).ToString.Trim
                objVatTu.GhiChu2 = rowObj(10).ToString.Trim
                objVatTu.NhomHang.ID = rowObj(11)

                objVatTu.DBWork = Me.DBWork
                objVatTu.TableName = Me.TableName
                objVatTu.DataIOMethod = Me.DataIOMethod

                objVatTu.NhomHang.DBWork = Me.DBWork
                objVatTu.NhomHang.DataIOMethod = Me.DataIOMethod
                ' The group table name is copied only when this object's group has one. Otherwise
                ' the child's group keeps its own default.
                If Me.mvarNhomHang.TableName IsNot Nothing Then
                    objVatTu.NhomHang.TableName = Me.mvarNhomHang.TableName
                End If
                objVatTu.NhomHang.Load()

                Me.mvarCacVatTuCauThanh.add(objVatTu)
                objVatTu = Nothing
            Next
            db = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
''' <summary>
''' The OLE DB variant reads the rows on ACCWork. Each child still receives both connections, and
''' its group is given DBWork before being loaded through the Boolean overload. It also appends
''' without clearing the collection first.
''' </summary>
Public Overloads Function LoadAllCacVatTuCauThanh(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim mSQL As String
            mSQL = Me.TableName & "_Load_AllChildrent"

            Dim db As New OleDb.OleDbCommand
            db.CommandText = mSQL
            db.Connection = Me.ACCWork

            db.Parameters.AddWithValue("@mvarParent", mvarID)
            db.CommandType = CommandType.StoredProcedure
            Dim dbReader As OleDb.OleDbDataReader

            Dim objVatTu As BLVatTu

            dbReader = db.ExecuteReader
            Dim lst As New ArrayList
            Do While dbReader.Read
                Dim vals(dbReader.FieldCount - 1) As Object
                dbReader.GetValues(vals)
                lst.Add(vals)
                vals = Nothing
            Loop
            dbReader.Close()

            For Each rowObj In lst
                objVatTu = New BLVatTu
                objVatTu.TableName = Me.TableName
                objVatTu.DBWork = Me.DBWork
                objVatTu.ACCWork = Me.ACCWork
                objVatTu.DataIOMethod = Me.DataIOMethod
                objVatTu.Title = Me.Title
                objVatTu.ID = rowObj(0)
                objVatTu.Parent = rowObj(1)
                objVatTu.Ma = rowObj(2).ToString.Trim
                objVatTu.Ten = rowObj(3).ToString.Trim
                objVatTu.TenNN = rowObj(4).ToString.Trim
                objVatTu.QuyCach = rowObj(5).ToString.Trim
                objVatTu.QuyCachNN = rowObj(6).ToString.Trim
                objVatTu.DonViTinh = rowObj(7).ToString.Trim
                objVatTu.DonViTinh2 = rowObj(8).ToString.Trim
                objVatTu.GhiChu1 = rowObj(9).ToString.Trim
                objVatTu.GhiChu2 = rowObj(10).ToString.Trim
                objVatTu.NhomHang.ID = rowObj(11)

                objVatTu.NhomHang.DBWork = Me.DBWork
                objVatTu.NhomHang.DataIOMethod = Me.DataIOMethod
                If Me.mvarNhomHang.TableName IsNot Nothing Then
                    objVatTu.NhomHang.TableName = Me.mvarNhomHang.TableName
                End If
                objVatTu.NhomHang.Load(True)

                Me.mvarCacVatTuCauThanh.add(objVatTu)
                objVatTu = Nothing
            Next
            db = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
