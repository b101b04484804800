''' <summary>
''' One line of a laundry voucher: a garment, the service (laundry, dry cleaning or pressing), the
''' quantity, the unit price and the amount. Stored in DATA_FOChiTietGiaoDichLaundry through the
''' TableName_Load/_Insert/_Update/_Delete/_Delete_ByParent procedures; edited in
''' frmChiTietGiaoDichQAGL.
''' </summary>
Public Class BFOChiTietGiaoDichQAGL
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' The service of the line.
    ''' </summary>
    Public Enum TypeFlagType
        ''' <summary>
        ''' These numbers are what Save writes through CInt and GetObject reads back, so renumbering
        ''' changes the meaning of stored lines; a stored value outside 0 to 2 selects no option in
        ''' ShowObject.
        ''' </summary>
        Laundry = 0
        Dry = 1
        PreesingOnly = 2
    End Enum
    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' Created up front so GetObject can set HangHoa.ID before the garment is loaded; TakeObject
    ''' replaces it with the combo's selected object.
    ''' </summary>
    Private mvarHangHoa As New BHSKPQuanAoGiatLa
    Private mvarSoLuong As Double
    Private mvarDonGia As Double
    ''' <summary>
    ''' Stored on its own: nothing in this class multiplies SoLuong by DonGia, so quantity 3 at
    ''' price 10000 gives amount 30000 only if the dialog or the row supplies it.
    ''' </summary>
    Private mvarThanhTien As Double
    Private mvarFlagType As TypeFlagType
    ''' <summary>
    ''' Only passed to the dialog by Show; never saved or loaded.
    ''' </summary>
    Private mvarIsChangePrice As Boolean
    Private mvarReportFileName As String
    ''' <summary>
    ''' The dialog bound by SetControlToObject; ShowObject and TakeObject reach its controls by late
    ''' binding through this reference.
    ''' </summary>
    Private mvarForm As Object

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property HangHoa() As BHSKPQuanAoGiatLa
        Get
            Return mvarHangHoa
        End Get
        Set(ByVal Value As BHSKPQuanAoGiatLa)
            mvarHangHoa = Value
        End Set
    End Property
    Public Property SoLuong() As Double
        Get
            Return mvarSoLuong
        End Get
        Set(ByVal Value As Double)
            mvarSoLuong = Value
        End Set
    End Property
    Public Property DonGia() As Double
        Get
            Return mvarDonGia
        End Get
        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property
    Public Property ThanhTien() As Double
        Get
            Return mvarThanhTien
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property
    Public Property FlagType() As TypeFlagType
        Get
            Return mvarFlagType
        End Get
        Set(ByVal Value As TypeFlagType)
            mvarFlagType = Value
        End Set
    End Property
    Public Property IsChangePrice() As Boolean
        Get
            Return mvarIsChangePrice
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangePrice = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills the line from the current row of a reader (columns ID, Parent, HangHoa, SoLuong,
    ''' DonGia, ThanhTien, FlagType).
    ''' </summary>
    Friend Sub GetObject(ByVal mRow As Object)
        ' Columns are read by position, so the procedure's column order must match; each DBNull
        ' becomes 0, which for FlagType means Laundry.
        mvarID = IIf(IsDBNull(mRow(0)), 0, mRow(0))
        mvarParent = IIf(IsDBNull(mRow(1)), 0, mRow(1))
        mvarHangHoa.ID = IIf(IsDBNull(mRow(2)), 0, mRow(2))
        mvarSoLuong = IIf(IsDBNull(mRow(3)), 0, mRow(3))
        mvarDonGia = IIf(IsDBNull(mRow(4)), 0, mRow(4))
        mvarThanhTien = IIf(IsDBNull(mRow(5)), 0, mRow(5))
        mvarFlagType = IIf(IsDBNull(mRow(6)), 0, mRow(6))
    End Sub

    Public Overrides Function Load() As Boolean
        Dim mCommand As New SqlCommand(TableName & "_Load", DBWork)
        Dim mReader As SqlDataReader
        Try
            mCommand.CommandType = CommandType.StoredProcedure
            mCommand.Parameters.Add("@mvarID", mvarID)
            mReader = mCommand.ExecuteReader
            ' arr stays Nothing when the procedure returns no row, so Load reports False and
            ' leaves the fields unchanged.
            Dim arr() As Object = Nothing
            If mReader.Read Then
                ReDim arr(mReader.FieldCount - 1)
                mReader.GetValues(arr)
            End If
            ' The reader is closed before the garment's Load runs on the same DBWork connection.
            mReader.Close()
            If arr Is Nothing Then Return False
            GetObject(arr)
            mvarHangHoa.DBWork = DBWork
            ' The garment's own Load result is not checked; the line counts as loaded once its row
            ' is read.
            mvarHangHoa.Load()
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Dim mCommand As New SqlCommand
        ' ID 0 marks an unsaved line, which runs _Insert with @mvarID as an output parameter; any
        ' other ID runs _Update on that row.
        If mvarID = 0 Then
            mCommand.CommandText = TableName & "_Insert"
            mCommand.Parameters.Add("@mvarID", mvarID)
            mCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            mCommand.CommandText = TableName & "_Update"
            mCommand.Parameters.Add("@mvarID", mvarID)
        End If
        mCommand.Connection = DBWork
        mCommand.CommandType = CommandType.StoredProcedure
        mCommand.Parameters.Add("@mvarParent", mvarParent)
        ' Only the garment's ID is saved; the garment itself is not written.
        mCommand.Parameters.Add("@mvarHangHoa", mvarHangHoa.ID)
        mCommand.Parameters.Add("@mvarSoLuong", mvarSoLuong)
        mCommand.Parameters.Add("@mvarDonGia", mvarDonGia)
        mCommand.Parameters.Add("@mvarThanhTien", mvarThanhTien)
        mCommand.Parameters.Add("@mvarFlagType", CInt(mvarFlagType))
        Try
            mCommand.ExecuteNonQuery()
            ' The new ID from the procedure is kept, e.g. an insert returning 57 sets ID to 57, so
            ' the next Save runs _Update instead of inserting again.
            If mvarID = 0 Then mvarID = mCommand.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        ' A line never saved has no row, so there is nothing to delete and the call succeeds.
        If mvarID = 0 Then Return True
        Return Execute("_Delete", "@mvarID", mvarID)
    End Function
    ''' <summary>
    ''' Removes every line of this line's parent voucher.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        ' Uses this line's Parent, so any line of the voucher can clear all of its lines,
        ' including itself.
        Return Execute("_Delete_ByParent", "@mvarParent", mvarParent)
    End Function
    ''' <summary>
    ''' IsAccess is not read; this overload runs the same delete.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Return DeleteByParent()
    End Function
    Private Function Execute(ByVal sProc As String, ByVal sPara As String, ByVal nValue As Integer) As Boolean
        ' sProc is appended to TableName, e.g. "_Delete", and the procedure takes one integer
        ' parameter; errors are shown under Title and give False.
        Dim mCommand As New SqlCommand(TableName & sProc, DBWork)
        Try
            mCommand.CommandType = CommandType.StoredProcedure
            mCommand.Parameters.Add(sPara, nValue)
            mCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        mvarForm = mForm
        Return True
    End Function
    ''' <summary>
    ''' Shows the line on the bound dialog: code, garment, service, quantity, price and amount.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            With mvarForm
                .txtSoLuong.Text = mvarSoLuong
                ' The garment and service are shown only for a line that has a garment, so a new
                ' line leaves the combo and option buttons as PrepareControls set them.
                If Not mvarHangHoa Is Nothing AndAlso mvarHangHoa.ID <> 0 Then
                    For Each REc As BHSKPQuanAoGiatLa In .cboHangHoa.Items
                        ' Matched by ID, not by reference, because the combo holds the objects of
                        ' the given garment list while this line holds a separately loaded
                        ' garment.
                        If REc.ID = mvarHangHoa.ID Then .cboHangHoa.SelectedItem = REc
                    Next
                    Select Case mvarFlagType
                        Case TypeFlagType.Laundry : .optLaundry.Checked = True
                        Case TypeFlagType.Dry : .optDry.Checked = True
                        Case TypeFlagType.PreesingOnly : .optPressing.Checked = True
                    End Select
                End If
                .txtDonGia.Text = mvarDonGia
                .txtThanhTien.Text = mvarThanhTien
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Friend Function TakeObject() As Boolean
        Try
            With mvarForm
                ' The line takes the combo's own object, shared with the garment list; with
                ' nothing selected the previous garment is kept.
                If Not .cboHangHoa.SelectedItem Is Nothing Then mvarHangHoa = .cboHangHoa.SelectedItem
                ' If no option is checked, FlagType keeps its previous value.
                If .optLaundry.Checked Then mvarFlagType = TypeFlagType.Laundry
                If .optDry.Checked Then mvarFlagType = TypeFlagType.Dry
                If .optPressing.Checked Then mvarFlagType = TypeFlagType.PreesingOnly
                ' Val reads the leading number and ignores the rest: "12kg" gives 12, "1,5" gives
                ' 1, and empty text gives 0.
                mvarSoLuong = Val(.txtSoLuong.Text)
                mvarDonGia = Val(.txtDonGia.Text)
                mvarThanhTien = Val(.txtThanhTien.Text)
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Opens frmChiTietGiaoDichQAGL to edit this line; True when closed with OK.
    ''' </summary>
    Public Function Show(ByRef mColHangHoa As BHSKPColQuanAoGiatLa, Optional ByRef frmCaption As String = "") As Boolean
        Dim nFrm As New frmChiTietGiaoDichQAGL
        Try
            With nFrm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .ColHangHoa = mColHangHoa
                .IsChangePrice = mvarIsChangePrice
                .mObject = Me
                ' The form and this line point at each other before PrepareControls, and
                ' ShowObject follows it so the values land on the prepared controls before
                ' ShowDialog.
                SetControlToObject(nFrm)
                .PrepareControls()
                ShowObject()
                .SetStatusControls()
                .ShowDialog()
                ' Nothing is saved here; the caller decides what to do after OK.
                Show = (.DialogResult = DialogResult.OK)
                .Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Columns: code, name, price, quantity, amount. A ListView appends a row; with nPos the row
    ''' at that index is rewritten.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As ListView, Optional ByVal nPos As Integer = -1) As Boolean
        Dim lvItem As ListViewItem
        ' A new row gets blank subitems up to the column count, so the guard below sees the same
        ' count as the columns; nPos must be an existing row index.
        If nPos < 0 Then
            lvItem = Lv.Items.Add("")
            For i As Integer = 1 To Lv.Columns.Count - 1
                lvItem.SubItems.Add("")
            Next
        Else
            lvItem = Lv.Items(nPos)
        End If
        lvItem.Tag = Me
        lvItem.Text = mvarHangHoa.Ma
        ' Needs at least five subitems; with fewer columns only the garment code is written.
        If lvItem.SubItems.Count > 4 Then
            lvItem.SubItems(1).Text = mvarHangHoa.Ten
            lvItem.SubItems(2).Text = mvarDonGia
            lvItem.SubItems(3).Text = mvarSoLuong
            lvItem.SubItems(4).Text = mvarThanhTien
        End If
        Return True
    End Function

    ''' <summary>
    ''' A separate line with the same values, ID and Parent 0, so its Save inserts a new row.
    ''' </summary>
    Public Function Copy() As BFOChiTietGiaoDichQAGL
        ' MemberwiseClone is shallow: the copy shares the same garment object and bound form, so
        ' changing the garment's properties shows in both.
        Copy = CType(Me.MemberwiseClone(), BFOChiTietGiaoDichQAGL)
        Copy.ID = 0
        Copy.Parent = 0
    End Function

    Public Sub New()
        ' The parameterless constructor uses the shared laundry-line constant; the collection uses
        ' the other constructor to pass its own TableName.
        MyBase.TableName = TABLE_ChiTietGiaoDichGiatLa
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.TableName = Table
    End Sub
End Class
