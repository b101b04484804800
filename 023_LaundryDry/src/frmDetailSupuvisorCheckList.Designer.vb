Partial Friend Class frmDetailSupuvisorCheckList
    Inherits System.Windows.Forms.Form
    '
    Private components As System.ComponentModel.IContainer
    '
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblRoom As System.Windows.Forms.Label
    Public WithEvents cboRoom As System.Windows.Forms.ComboBox
    Friend WithEvents lblAMStatus As System.Windows.Forms.Label
    Public WithEvents txtAMStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblAMCheck As System.Windows.Forms.Label
    Public WithEvents txtAMCheck As System.Windows.Forms.TextBox
    Friend WithEvents lblAMRemark As System.Windows.Forms.Label
    Public WithEvents txtAMRemark As System.Windows.Forms.TextBox
    Friend WithEvents lblPMStatus As System.Windows.Forms.Label
    Public WithEvents txtPMStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblPMCheck As System.Windows.Forms.Label
    Public WithEvents txtPMCheck As System.Windows.Forms.TextBox
    Friend WithEvents lblPMRemark As System.Windows.Forms.Label
    Public WithEvents txtPMRemark As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    '--------------------------------------------------------
    'Purpose: Initialize the objects and variable used inside the class
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblRoom = New System.Windows.Forms.Label()
        Me.cboRoom = New System.Windows.Forms.ComboBox()
        Me.lblAMStatus = New System.Windows.Forms.Label()
        Me.txtAMStatus = New System.Windows.Forms.TextBox()
        Me.lblAMCheck = New System.Windows.Forms.Label()
        Me.txtAMCheck = New System.Windows.Forms.TextBox()
        Me.lblAMRemark = New System.Windows.Forms.Label()
        Me.txtAMRemark = New System.Windows.Forms.TextBox()
        Me.lblPMStatus = New System.Windows.Forms.Label()
        Me.txtPMStatus = New System.Windows.Forms.TextBox()
        Me.lblPMCheck = New System.Windows.Forms.Label()
        Me.txtPMCheck = New System.Windows.Forms.TextBox()
        Me.lblPMRemark = New System.Windows.Forms.Label()
        Me.txtPMRemark = New System.Windows.Forms.TextBox()
        Me.lblNguoiDung = New System.Windows.Forms.Label()
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox()
        Me.lblCapDo = New System.Windows.Forms.Label()
        Me.txtCapDo = New System.Windows.Forms.TextBox()
        Me.lblTGTN = New System.Windows.Forms.Label()
        Me.txtTGTN = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(452, 380)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Bá qua"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(373, 380)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&NhËn"
        '
        'cmdNone
        '
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(294, 380)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Dõng"
        '
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 380)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&In"
        '
        'lblRoom
        '
        Me.lblRoom.AutoSize = True
        Me.lblRoom.Location = New System.Drawing.Point(37, 42)
        Me.lblRoom.Name = "lblRoom"
        Me.lblRoom.Size = New System.Drawing.Size(87, 19)
        Me.lblRoom.Text = "Room"
        '
        'cboRoom
        '
        Me.cboRoom.Location = New System.Drawing.Point(147, 40)
        Me.cboRoom.Name = "cboRoom"
        Me.cboRoom.Size = New System.Drawing.Size(116, 23)
        Me.cboRoom.TabIndex = 2
        Me.cboRoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoom.Text = "cboRoom"
        '
        'lblAMStatus
        '
        Me.lblAMStatus.AutoSize = True
        Me.lblAMStatus.Location = New System.Drawing.Point(37, 72)
        Me.lblAMStatus.Name = "lblAMStatus"
        Me.lblAMStatus.Size = New System.Drawing.Size(87, 19)
        Me.lblAMStatus.Text = "AMStatus"
        '
        'txtAMStatus
        '
        Me.txtAMStatus.Location = New System.Drawing.Point(147, 70)
        Me.txtAMStatus.MaxLength = 50
        Me.txtAMStatus.Name = "txtAMStatus"
        Me.txtAMStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtAMStatus.TabIndex = 3
        Me.txtAMStatus.Text = "txtAMStatus"
        '
        'lblAMCheck
        '
        Me.lblAMCheck.AutoSize = True
        Me.lblAMCheck.Location = New System.Drawing.Point(37, 102)
        Me.lblAMCheck.Name = "lblAMCheck"
        Me.lblAMCheck.Size = New System.Drawing.Size(87, 19)
        Me.lblAMCheck.Text = "AMCheck"
        '
        'txtAMCheck
        '
        Me.txtAMCheck.Location = New System.Drawing.Point(147, 100)
        Me.txtAMCheck.MaxLength = 3
        Me.txtAMCheck.Name = "txtAMCheck"
        Me.txtAMCheck.Size = New System.Drawing.Size(116, 23)
        Me.txtAMCheck.TabIndex = 4
        Me.txtAMCheck.Text = "txtAMCheck"
        '
        'lblAMRemark
        '
        Me.lblAMRemark.AutoSize = True
        Me.lblAMRemark.Location = New System.Drawing.Point(37, 132)
        Me.lblAMRemark.Name = "lblAMRemark"
        Me.lblAMRemark.Size = New System.Drawing.Size(87, 19)
        Me.lblAMRemark.Text = "AMRemark"
        '
        'txtAMRemark
        '
        Me.txtAMRemark.Location = New System.Drawing.Point(147, 130)
        Me.txtAMRemark.MaxLength = 20
        Me.txtAMRemark.Name = "txtAMRemark"
        Me.txtAMRemark.Size = New System.Drawing.Size(116, 23)
        Me.txtAMRemark.TabIndex = 5
        Me.txtAMRemark.Text = "txtAMRemark"
        '
        'lblPMStatus
        '
        Me.lblPMStatus.AutoSize = True
        Me.lblPMStatus.Location = New System.Drawing.Point(37, 162)
        Me.lblPMStatus.Name = "lblPMStatus"
        Me.lblPMStatus.Size = New System.Drawing.Size(87, 19)
        Me.lblPMStatus.Text = "PMStatus"
        '
        'txtPMStatus
        '
        Me.txtPMStatus.Location = New System.Drawing.Point(147, 160)
        Me.txtPMStatus.MaxLength = 3
        Me.txtPMStatus.Name = "txtPMStatus"
        Me.txtPMStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtPMStatus.TabIndex = 6
        Me.txtPMStatus.Text = "txtPMStatus"
        '
        'lblPMCheck
        '
        Me.lblPMCheck.AutoSize = True
        Me.lblPMCheck.Location = New System.Drawing.Point(37, 192)
        Me.lblPMCheck.Name = "lblPMCheck"
        Me.lblPMCheck.Size = New System.Drawing.Size(87, 19)
        Me.lblPMCheck.Text = "PMCheck"
        '
        'txtPMCheck
        '
        Me.txtPMCheck.Location = New System.Drawing.Point(147, 190)
        Me.txtPMCheck.MaxLength = 3
        Me.txtPMCheck.Name = "txtPMCheck"
        Me.txtPMCheck.Size = New System.Drawing.Size(116, 23)
        Me.txtPMCheck.TabIndex = 7
        Me.txtPMCheck.Text = "txtPMCheck"
        '
        'lblPMRemark
        '
        Me.lblPMRemark.AutoSize = True
        Me.lblPMRemark.Location = New System.Drawing.Point(37, 222)
        Me.lblPMRemark.Name = "lblPMRemark"
        Me.lblPMRemark.Size = New System.Drawing.Size(87, 19)
        Me.lblPMRemark.Text = "PMRemark"
        '
        'txtPMRemark
        '
        Me.txtPMRemark.Location = New System.Drawing.Point(147, 220)
        Me.txtPMRemark.MaxLength = 20
        Me.txtPMRemark.Name = "txtPMRemark"
        Me.txtPMRemark.Size = New System.Drawing.Size(116, 23)
        Me.txtPMRemark.TabIndex = 8
        Me.txtPMRemark.Text = "txtPMRemark"
        '
        'lblNguoiDung
        '
        Me.lblNguoiDung.AutoSize = True
        Me.lblNguoiDung.Location = New System.Drawing.Point(37, 252)
        Me.lblNguoiDung.Name = "lblNguoiDung"
        Me.lblNguoiDung.Size = New System.Drawing.Size(87, 19)
        Me.lblNguoiDung.Text = "NguoiDung"
        '
        'cboNguoiDung
        '
        Me.cboNguoiDung.Location = New System.Drawing.Point(147, 250)
        Me.cboNguoiDung.Name = "cboNguoiDung"
        Me.cboNguoiDung.Size = New System.Drawing.Size(116, 23)
        Me.cboNguoiDung.TabIndex = 9
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung.Text = "cboNguoiDung"
        '
        'lblCapDo
        '
        Me.lblCapDo.AutoSize = True
        Me.lblCapDo.Location = New System.Drawing.Point(37, 282)
        Me.lblCapDo.Name = "lblCapDo"
        Me.lblCapDo.Size = New System.Drawing.Size(87, 19)
        Me.lblCapDo.Text = "CapDo"
        '
        'txtCapDo
        '
        Me.txtCapDo.Location = New System.Drawing.Point(147, 280)
        Me.txtCapDo.MaxLength = 30
        Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCapDo.Name = "txtCapDo"
        Me.txtCapDo.Size = New System.Drawing.Size(116, 23)
        Me.txtCapDo.TabIndex = 10
        Me.txtCapDo.Text = "txtCapDo"
        '
        'lblTGTN
        '
        Me.lblTGTN.AutoSize = True
        Me.lblTGTN.Location = New System.Drawing.Point(37, 312)
        Me.lblTGTN.Name = "lblTGTN"
        Me.lblTGTN.Size = New System.Drawing.Size(87, 19)
        Me.lblTGTN.Text = "TGTN"
        '
        'txtTGTN
        '
        Me.txtTGTN.Location = New System.Drawing.Point(147, 310)
        Me.txtTGTN.MaxLength = 15
        Me.txtTGTN.Name = "txtTGTN"
        Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN.TabIndex = 11
        Me.txtTGTN.Text = "txtTGTN"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(37, 342)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(87, 19)
        Me.lblStatus.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(147, 340)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 12
        Me.txtStatus.Text = "txtStatus"
        '
        'frmDetailSupuvisorCheckList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 427)
        Me.Controls.Add(Me.cboRoom)
        Me.Controls.Add(Me.lblRoom)
        Me.Controls.Add(Me.txtAMStatus)
        Me.Controls.Add(Me.lblAMStatus)
        Me.Controls.Add(Me.txtAMCheck)
        Me.Controls.Add(Me.lblAMCheck)
        Me.Controls.Add(Me.txtAMRemark)
        Me.Controls.Add(Me.lblAMRemark)
        Me.Controls.Add(Me.txtPMStatus)
        Me.Controls.Add(Me.lblPMStatus)
        Me.Controls.Add(Me.txtPMCheck)
        Me.Controls.Add(Me.lblPMCheck)
        Me.Controls.Add(Me.txtPMRemark)
        Me.Controls.Add(Me.lblPMRemark)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtCapDo)
        Me.Controls.Add(Me.lblCapDo)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDetailSupuvisorCheckList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDetailSupuvisorCheckList"
        Me.ResumeLayout(False)

    End Sub
End Class
