Namespace UserInterface
Partial Class FrmSetUser

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents tv1 As System.Windows.Forms.TreeView
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLoadtable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveTable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefreshTable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewTable As System.Windows.Forms.MenuItem
    Friend WithEvents sep1 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusInfo As System.Windows.Forms.TextBox
    Friend WithEvents PopupTree As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuUpdateUser As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents tbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbLoad As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbRefresh As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents tBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Friend Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmSetUser))
        Me.tv1 = New System.Windows.Forms.TreeView
        Me.PopupTree = New System.Windows.Forms.ContextMenu
        Me.mnuUpdateUser = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuNewTable = New System.Windows.Forms.MenuItem
        Me.sep1 = New System.Windows.Forms.MenuItem
        Me.mnuLoadtable = New System.Windows.Forms.MenuItem
        Me.mnuSaveTable = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuRefreshTable = New System.Windows.Forms.MenuItem
        Me.MnuHelp = New System.Windows.Forms.MenuItem
        Me.StatusInfo = New System.Windows.Forms.TextBox
        Me.tBar1 = New System.Windows.Forms.ToolBar
        Me.tbNew = New System.Windows.Forms.ToolBarButton
        Me.tbLoad = New System.Windows.Forms.ToolBarButton
        Me.tbSave = New System.Windows.Forms.ToolBarButton
        Me.tbRefresh = New System.Windows.Forms.ToolBarButton
        Me.tbHelp = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'tv1
        '
        Me.tv1.BackColor = System.Drawing.Color.Snow
        Me.tv1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tv1.HotTracking = True
        Me.tv1.ImageIndex = -1
        Me.tv1.Location = New System.Drawing.Point(8, 48)
        Me.tv1.Name = "tv1"
        Me.tv1.SelectedImageIndex = -1
        Me.tv1.Size = New System.Drawing.Size(512, 216)
        Me.tv1.Sorted = True
        Me.tv1.TabIndex = 8
        '
        'PopupTree
        '
        Me.PopupTree.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUpdateUser, Me.mnuDelete})
        '
        'mnuUpdateUser
        '
        Me.mnuUpdateUser.Index = 0
        Me.mnuUpdateUser.Text = "&Update User/Password"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 1
        Me.mnuDelete.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.mnuDelete.Text = "Delete Entry"
        Me.mnuDelete.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MnuHelp})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewTable, Me.sep1, Me.mnuLoadtable, Me.mnuSaveTable, Me.MenuItem4, Me.mnuExit})
        Me.MenuItem1.Text = "&File"
        '
        'mnuNewTable
        '
        Me.mnuNewTable.Index = 0
        Me.mnuNewTable.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuNewTable.Text = "&New Table"
        '
        'sep1
        '
        Me.sep1.Index = 1
        Me.sep1.Text = "-"
        '
        'mnuLoadtable
        '
        Me.mnuLoadtable.Index = 2
        Me.mnuLoadtable.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Me.mnuLoadtable.Text = "&Load Table"
        '
        'mnuSaveTable
        '
        Me.mnuSaveTable.Index = 3
        Me.mnuSaveTable.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuSaveTable.Text = "&Save Table"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 5
        Me.mnuExit.Text = "E&xit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRefreshTable})
        Me.MenuItem2.Text = "&Edit"
        '
        'mnuRefreshTable
        '
        Me.mnuRefreshTable.Index = 0
        Me.mnuRefreshTable.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuRefreshTable.Text = "&Refresh Table"
        '
        'MnuHelp
        '
        Me.MnuHelp.Index = 2
        Me.MnuHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.MnuHelp.Text = "&Help"
        '
        'StatusInfo
        '
        Me.StatusInfo.BackColor = System.Drawing.Color.LemonChiffon
        Me.StatusInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusInfo.Location = New System.Drawing.Point(8, 268)
        Me.StatusInfo.Multiline = True
        Me.StatusInfo.Name = "StatusInfo"
        Me.StatusInfo.ReadOnly = True
        Me.StatusInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.StatusInfo.Size = New System.Drawing.Size(512, 120)
        Me.StatusInfo.TabIndex = 3
        Me.StatusInfo.TabStop = False
        Me.StatusInfo.Text = ""
        '
        'tBar1
        '
        Me.tBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbNew, Me.tbLoad, Me.tbSave, Me.tbRefresh, Me.tbHelp})
        Me.tBar1.DropDownArrows = True
        Me.tBar1.ImageList = Me.ImageList1
        Me.tBar1.Location = New System.Drawing.Point(0, 0)
        Me.tBar1.Name = "tBar1"
        Me.tBar1.ShowToolTips = True
        Me.tBar1.Size = New System.Drawing.Size(530, 42)
        Me.tBar1.TabIndex = 9
        '
        'tbNew
        '
        Me.tbNew.ImageIndex = 0
        Me.tbNew.Text = "New"
        Me.tbNew.ToolTipText = "Create new table list with empty user information"
        '
        'tbLoad
        '
        Me.tbLoad.ImageIndex = 1
        Me.tbLoad.Text = "Open"
        Me.tbLoad.ToolTipText = "Open last saved table"
        '
        'tbSave
        '
        Me.tbSave.ImageIndex = 2
        Me.tbSave.Text = "Save"
        Me.tbSave.ToolTipText = "Save latest table changes to file"
        '
        'tbRefresh
        '
        Me.tbRefresh.ImageIndex = 3
        Me.tbRefresh.Text = "Refresh"
        Me.tbRefresh.ToolTipText = "Refresh table based on current mappings"
        '
        'tbHelp
        '
        Me.tbHelp.ImageIndex = 4
        Me.tbHelp.Text = "Help"
        Me.tbHelp.ToolTipText = "Help "
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(488, 8)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(0, 0)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.TabStop = False
        Me.cmdCancel.Text = "Cancel"
        '
        'FrmSetUser
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(530, 403)
        Me.Controls.Add(Me.tBar1)
        Me.Controls.Add(Me.tv1)
        Me.Controls.Add(Me.StatusInfo)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmSetUser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setup Mapped Drives"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
