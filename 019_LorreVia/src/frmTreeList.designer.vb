Imports vb = Microsoft.VisualBasic
Partial Friend Class frmTreeList
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Windows Form Designer requires the following procedure
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tvTree = New System.Windows.Forms.TreeView
        Me.mnuContextTreeList = New System.Windows.Forms.ContextMenu
        Me.mnuAddObject = New System.Windows.Forms.MenuItem
        Me.mnuEditObject = New System.Windows.Forms.MenuItem
        Me.mnuDeleteObject = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.lvListview = New System.Windows.Forms.ListView
        Me.mnuOK = New System.Windows.Forms.MenuItem
        Me.mnuCancel = New System.Windows.Forms.MenuItem
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tvTree)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(181, 334)
        Me.Panel1.TabIndex = 7
        '
        'tvTree
        '
        Me.tvTree.ContextMenu = Me.mnuContextTreeList
        Me.tvTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvTree.ImageIndex = -1
        Me.tvTree.Location = New System.Drawing.Point(0, 0)
        Me.tvTree.Name = "tvTree"
        Me.tvTree.SelectedImageIndex = -1
        Me.tvTree.Size = New System.Drawing.Size(181, 334)
        Me.tvTree.TabIndex = 10
        '
        'mnuContextTreeList
        '
        Me.mnuContextTreeList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddObject, Me.mnuEditObject, Me.mnuDeleteObject, Me.MenuItem3, Me.mnuCopy, Me.MenuItem1, Me.mnuOK, Me.mnuCancel})
        '
        'mnuAddObject
        '
        Me.mnuAddObject.Index = 0
        Me.mnuAddObject.Text = "Thêm đối tượng con"
        '
        'mnuEditObject
        '
        Me.mnuEditObject.Index = 1
        Me.mnuEditObject.Text = "Sửa đối tượng..."
        '
        'mnuDeleteObject
        '
        Me.mnuDeleteObject.Index = 2
        Me.mnuDeleteObject.Text = "Xoá đối tượng"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "-"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 5
        Me.MenuItem1.Text = "-"
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 4
        Me.mnuCopy.Text = "Sao chép và dán đối tượng"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(181, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 334)
        Me.Splitter1.TabIndex = 8
        Me.Splitter1.TabStop = False
        '
        'lvListview
        '
        Me.lvListview.ContextMenu = Me.mnuContextTreeList
        Me.lvListview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvListview.FullRowSelect = True
        Me.lvListview.GridLines = True
        Me.lvListview.Location = New System.Drawing.Point(184, 0)
        Me.lvListview.Name = "lvListview"
        Me.lvListview.Size = New System.Drawing.Size(429, 334)
        Me.lvListview.TabIndex = 9
        Me.lvListview.View = System.Windows.Forms.View.Details
        '
        'mnuOK
        '
        Me.mnuOK.Index = 6
        Me.mnuOK.Text = "Đồng ý"
        '
        'mnuCancel
        '
        Me.mnuCancel.Index = 7
        Me.mnuCancel.Text = "Bỏ qua"
        '
        'frmTreeList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(613, 334)
        Me.Controls.Add(Me.lvListview)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmTreeList"
        Me.Text = "Danh sách đối tượng"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tvTree As System.Windows.Forms.TreeView
    Friend WithEvents mnuContextTreeList As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Public WithEvents mnuAddObject As System.Windows.Forms.MenuItem
    Public WithEvents mnuDeleteObject As System.Windows.Forms.MenuItem
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Public WithEvents mnuEditObject As System.Windows.Forms.MenuItem
    Public WithEvents lvListview As System.Windows.Forms.ListView
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOK As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
#End Region

End Class
