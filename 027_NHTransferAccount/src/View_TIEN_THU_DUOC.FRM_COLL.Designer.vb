Partial Class View_TIEN_THU_DUOC_FRM_COLL
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdSelect = New System.Windows.Forms.Button
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.lblFind = New System.Windows.Forms.Label
        Me.cmdFind = New System.Windows.Forms.Button
        Me.Grid = New Xceed.Grid.GridControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblSoPhong = New System.Windows.Forms.Label
        Me.txtSoPhong = New System.Windows.Forms.TextBox
        Me.lblFullName = New System.Windows.Forms.Label
        Me.txtFullName = New System.Windows.Forms.TextBox
        Me.lblMaTK3 = New System.Windows.Forms.Label
        Me.txtMaTK3 = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.lblTongSo = New System.Windows.Forms.Label
        Me.txtTongSo = New System.Windows.Forms.TextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFile_SelectFL_DATE = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSep0 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileInsertObject = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileUpdateObject = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileDeleteObject = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolSep0 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuTool_Option = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpIndex = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpSearch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpSep0 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(452, 147)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(373, 147)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdClose.Location = New System.Drawing.Point(531, 147)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 25)
        Me.cmdClose.Text = "&Close"
        '
        'cmdSelect
        '
        Me.cmdSelect.Enabled = True
        Me.cmdSelect.Location = New System.Drawing.Point(262, 97)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(80, 25)
        Me.cmdSelect.TabIndex = 10
        Me.cmdSelect.Text = "Select"
        Me.cmdSelect.Visible = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 364)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(434, 22)
        Me.StatusStrip1.TabIndex = 12
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 128)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(434, 236)
        Me.Panel1.TabIndex = 13
        '
        'Grid
        '
        Me.Grid.Location = New System.Drawing.Point(209, 81)
        Me.Grid.Name = "Grid"
        Me.Grid.Size = New System.Drawing.Size(139, 95)
        Me.Grid.TabIndex = 0
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Location = New System.Drawing.Point(559, 314)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(74, 27)
        Me.cmdRefresh.TabIndex = 61
        Me.cmdRefresh.Text = "Refresh"
        '
        'txtFind
        '
        Me.txtFind.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFind.Location = New System.Drawing.Point(2, 318)
        Me.txtFind.MaxLength = 100
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(352, 23)
        Me.txtFind.TabIndex = 63
        Me.txtFind.Text = "Find"
        '
        'lblFind
        '
        Me.lblFind.AutoSize = True
        Me.lblFind.Location = New System.Drawing.Point(0, 298)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(35, 17)
        Me.lblFind.TabIndex = 64
        Me.lblFind.Text = "Find"
        '
        'cmdFind
        '
        Me.cmdFind.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdFind.Location = New System.Drawing.Point(360, 316)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(32, 27)
        Me.cmdFind.TabIndex = 65
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTool, Me.mnuHelp})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(850, 24)
        Me.MenuStrip.TabIndex = 0
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_SelectFL_DATE, Me.mnuFileSep0, Me.mnuFileInsertObject, Me.mnuFileUpdateObject, Me.mnuFileDeleteObject, Me.mnuFileSep1, Me.mnuFileRefresh, Me.mnuFileSep2, Me.mnuFilePrint, Me.mnuFileSep3, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFile_SelectFL_DATE
        '
        Me.mnuFile_SelectFL_DATE.Name = "mnuFile_SelectFL_DATE"
        Me.mnuFile_SelectFL_DATE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuFile_SelectFL_DATE.Size = New System.Drawing.Size(207, 22)
        Me.mnuFile_SelectFL_DATE.Text = "Select Flight Date"
        '
        'mnuFileSep0
        '
        Me.mnuFileSep0.Name = "mnuFileSep0"
        Me.mnuFileSep0.Size = New System.Drawing.Size(204, 6)
        '
        'mnuFileInsertObject
        '
        Me.mnuFileInsertObject.Name = "mnuFileInsertObject"
        Me.mnuFileInsertObject.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuFileInsertObject.Size = New System.Drawing.Size(207, 22)
        Me.mnuFileInsertObject.Text = "Insert Object"
        '
        'mnuFileUpdateObject
        '
        Me.mnuFileUpdateObject.Name = "mnuFileUpdateObject"
        Me.mnuFileUpdateObject.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuFileUpdateObject.Size = New System.Drawing.Size(207, 22)
        Me.mnuFileUpdateObject.Text = "Update Object"
        '
        'mnuFileDeleteObject
        '
        Me.mnuFileDeleteObject.Name = "mnuFileDeleteObject"
        Me.mnuFileDeleteObject.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuFileDeleteObject.Size = New System.Drawing.Size(207, 22)
        Me.mnuFileDeleteObject.Text = "Delete Object"
        '
        'mnuFileSep1
        '
        Me.mnuFileSep1.Name = "mnuFileSep1"
        Me.mnuFileSep1.Size = New System.Drawing.Size(204, 6)
        '
        'mnuFileRefresh
        '
        Me.mnuFileRefresh.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuFileRefresh.Name = "mnuFileRefresh"
        Me.mnuFileRefresh.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuFileRefresh.Size = New System.Drawing.Size(207, 22)
        Me.mnuFileRefresh.Text = "&Refresh Data"
        '
        'mnuFileSep2
        '
        Me.mnuFileSep2.Name = "mnuFileSep2"
        Me.mnuFileSep2.Size = New System.Drawing.Size(204, 6)
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuFilePrint.Name = "mnuFilePrint"
        Me.mnuFilePrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuFilePrint.Size = New System.Drawing.Size(207, 22)
        Me.mnuFilePrint.Text = "&Print"
        '
        'mnuFileSep3
        '
        Me.mnuFileSep3.Name = "mnuFileSep3"
        Me.mnuFileSep3.Size = New System.Drawing.Size(204, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuFileExit.Size = New System.Drawing.Size(207, 22)
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolSep0, Me.mnuTool_Option})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(44, 20)
        Me.mnuTool.Text = "&Tools"
        '
        'mnuToolSep0
        '
        Me.mnuToolSep0.Name = "mnuToolSep0"
        Me.mnuToolSep0.Size = New System.Drawing.Size(149, 6)
        '
        'mnuTool_Option
        '
        Me.mnuTool_Option.Name = "mnuTool_Option"
        Me.mnuTool_Option.Size = New System.Drawing.Size(152, 22)
        Me.mnuTool_Option.Text = "&Options..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.mnuHelpIndex, Me.mnuHelpSearch, Me.mnuHelpSep0, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(40, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Name = "mnuHelpContents"
        Me.mnuHelpContents.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.mnuHelpContents.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpContents.Text = "&Contents"
        '
        'mnuHelpIndex
        '
        Me.mnuHelpIndex.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHelpIndex.Name = "mnuHelpIndex"
        Me.mnuHelpIndex.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpIndex.Text = "&Index"
        '
        'mnuHelpSearch
        '
        Me.mnuHelpSearch.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuHelpSearch.Name = "mnuHelpSearch"
        Me.mnuHelpSearch.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpSearch.Text = "&Search"
        '
        'mnuHelpSep0
        '
        Me.mnuHelpSep0.Name = "mnuHelpSep0"
        Me.mnuHelpSep0.Size = New System.Drawing.Size(170, 6)
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(173, 22)
        Me.mnuHelpAbout.Text = "&About ..."
        '
        'lblSoPhong
        '
        Me.lblSoPhong.AutoSize = True
        Me.lblSoPhong.Location = New System.Drawing.Point(37, 42)
        Me.lblSoPhong.Name = "lblSoPhong"
        Me.lblSoPhong.Size = New System.Drawing.Size(87, 19)
        Me.lblSoPhong.Text = "Sophong"
        '
        'txtSoPhong
        '
        Me.txtSoPhong.Location = New System.Drawing.Point(147, 40)
        Me.txtSoPhong.MaxLength = 5
        Me.txtSoPhong.Name = "txtSoPhong"
        Me.txtSoPhong.Size = New System.Drawing.Size(116, 23)
        Me.txtSoPhong.TabIndex = 0
        Me.txtSoPhong.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoPhong.Text = "txtSophong"
        '
        'lblFullName
        '
        Me.lblFullName.AutoSize = True
        Me.lblFullName.Location = New System.Drawing.Point(37, 68)
        Me.lblFullName.Name = "lblFullName"
        Me.lblFullName.Size = New System.Drawing.Size(87, 19)
        Me.lblFullName.Text = "Fullname"
        '
        'txtFullName
        '
        Me.txtFullName.Location = New System.Drawing.Point(147, 66)
        Me.txtFullName.MaxLength = 50
        Me.txtFullName.Name = "txtFullName"
        Me.txtFullName.Size = New System.Drawing.Size(116, 23)
        Me.txtFullName.TabIndex = 1
        Me.txtFullName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFullName.Text = "txtFullname"
        '
        'lblMaTK3
        '
        Me.lblMaTK3.AutoSize = True
        Me.lblMaTK3.Location = New System.Drawing.Point(37, 94)
        Me.lblMaTK3.Name = "lblMaTK3"
        Me.lblMaTK3.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK3.Text = "Matk3"
        '
        'txtMaTK3
        '
        Me.txtMaTK3.Location = New System.Drawing.Point(147, 92)
        Me.txtMaTK3.MaxLength = 10
        Me.txtMaTK3.Name = "txtMaTK3"
        Me.txtMaTK3.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK3.TabIndex = 2
        Me.txtMaTK3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK3.Text = "txtMatk3"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(37, 120)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(87, 19)
        Me.lblGhiChu.Text = "Ghichu"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(147, 118)
        Me.txtGhiChu.MaxLength = 100
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(116, 23)
        Me.txtGhiChu.TabIndex = 3
        Me.txtGhiChu.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGhiChu.Text = "txtGhichu"
        Me.txtGhiChu.Multiline = True
        '
        'lblTongSo
        '
        Me.lblTongSo.AutoSize = True
        Me.lblTongSo.Location = New System.Drawing.Point(37, 146)
        Me.lblTongSo.Name = "lblTongSo"
        Me.lblTongSo.Size = New System.Drawing.Size(87, 19)
        Me.lblTongSo.Text = "Tongso"
        '
        'txtTongSo
        '
        Me.txtTongSo.Location = New System.Drawing.Point(147, 144)
        Me.txtTongSo.MaxLength = 30
        Me.txtTongSo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTongSo.Name = "txtTongSo"
        Me.txtTongSo.Size = New System.Drawing.Size(116, 23)
        Me.txtTongSo.TabIndex = 4
        Me.txtTongSo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTongSo.Text = "txtTongso"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(37, 172)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(87, 19)
        Me.lblUserName.Text = "Username"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(147, 170)
        Me.txtUserName.MaxLength = 30
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(116, 23)
        Me.txtUserName.TabIndex = 5
        Me.txtUserName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtUserName.Text = "txtUsername"
        '
        'View_TIEN_THU_DUOC_FRM
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(640, 606)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtSoPhong)
        Me.Controls.Add(Me.lblSoPhong)
        Me.Controls.Add(Me.txtFullName)
        Me.Controls.Add(Me.lblFullName)
        Me.Controls.Add(Me.txtMaTK3)
        Me.Controls.Add(Me.lblMaTK3)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtTongSo)
        Me.Controls.Add(Me.lblTongSo)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdSelect)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdFind)
        Me.Controls.Add(Me.lblFind)
        Me.Controls.Add(Me.txtFind)
        Me.Controls.Add(Me.cmdRefresh)
        Me.Panel1.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.MenuStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "View_TIEN_THU_DUOC_FRM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View_TIEN_THU_DUOC_FRM"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Grid As Xceed.Grid.GridControl
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents cmdFind As System.Windows.Forms.Button
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTool_Option As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpSep0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFile_SelectFL_DATE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileInsertObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileDeleteObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileUpdateObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolSep0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblSoPhong As System.Windows.Forms.Label
    Public WithEvents txtSoPhong As System.Windows.Forms.TextBox
    Friend WithEvents lblFullName As System.Windows.Forms.Label
    Public WithEvents txtFullName As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK3 As System.Windows.Forms.Label
    Public WithEvents txtMaTK3 As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblTongSo As System.Windows.Forms.Label
    Public WithEvents txtTongSo As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Public WithEvents txtUserName As System.Windows.Forms.TextBox

End Class
