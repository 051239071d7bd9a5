<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListviewBS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lvListview As System.Windows.Forms.ListView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnuContextListview As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuGroupDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGroupCreate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGroupEdit As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListviewBS))
        Me.lvListview = New System.Windows.Forms.ListView()
        Me.mnuContextListview = New System.Windows.Forms.ContextMenu()
        Me.mnuGroupCreate = New System.Windows.Forms.MenuItem()
        Me.mnuGroupEdit = New System.Windows.Forms.MenuItem()
        Me.mnuGroupDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuCopy = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuResetPassword = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'lvListview
        '
        Me.lvListview.ContextMenu = Me.mnuContextListview
        Me.lvListview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvListview.FullRowSelect = True
        Me.lvListview.GridLines = True
        Me.lvListview.Location = New System.Drawing.Point(0, 0)
        Me.lvListview.Name = "lvListview"
        Me.lvListview.Size = New System.Drawing.Size(541, 308)
        Me.lvListview.TabIndex = 0
        Me.lvListview.UseCompatibleStateImageBehavior = False
        Me.lvListview.View = System.Windows.Forms.View.List
        '
        'mnuContextListview
        '
        Me.mnuContextListview.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGroupCreate, Me.mnuGroupEdit, Me.mnuGroupDelete, Me.MenuItem1, Me.mnuCopy, Me.MenuItem2, Me.mnuResetPassword})
        '
        'mnuGroupCreate
        '
        Me.mnuGroupCreate.Index = 0
        Me.mnuGroupCreate.Text = "Thêm đối tượng..."
        '
        'mnuGroupEdit
        '
        Me.mnuGroupEdit.Index = 1
        Me.mnuGroupEdit.Text = "Sửa đối tượng..."
        '
        'mnuGroupDelete
        '
        Me.mnuGroupDelete.Index = 2
        Me.mnuGroupDelete.Text = "Xoá đối tượng..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 4
        Me.mnuCopy.Text = "Sao chép và dán"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'mnuResetPassword
        '
        Me.mnuResetPassword.Index = 6
        Me.mnuResetPassword.Text = "Đặt lại mật khẩu"
        '
        'frmListviewBS
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(541, 308)
        Me.Controls.Add(Me.lvListview)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListviewBS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZennoLix Security"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResetPassword As System.Windows.Forms.MenuItem
End Class
