' Shows the computers whose mapped network drives are tracked by a MappedComps collection as a
' tree, listing each one's login user, red warnings for a blank user or password, and its drive
' letters and paths. Menu items, toolbar buttons and keys all lead to a few On routines that
' change the collection (scan drives, start a fresh collection, load from the saved file, write to
' it). Those routines then call BuildTree to redraw. The _LoadTable flag records whether the
' contents came from the saved file, so an empty tree shows the matching message. Status text
' arrives through the collection's Info event, and closing the form checks for missing users and
' unsaved changes.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Namespace UserInterface
Public Class FrmSetUser
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region
    ''' <summary>
    ''' Shown by OnHelp through UpdateStatusInfo, so it appears below GoodReminder1 and above any
    ''' list of computers missing a user.
    ''' </summary>
    Private Const HelpText As String = "F5 refreshes current mapped drives table" + vbCrLf + _
                                "Click on _user line to update user/password login for a computer" + vbCrLf + _
                                "Ctrl+N to create new table and clear user/passwords" + vbCrLf + _
                                "Ctrl+L to load saved table, Ctrl+S to save current table"
    Private Const GoodReminder1 As String = "Please be sure user/passwords are valid for any mapped drives used in manifest."

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuRefreshTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefreshTable.Click
        Me.OnRefreshTable()
    End Sub

    Private Sub mnuLoadtable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLoadtable.Click
        Me.OnLoadTable()
    End Sub

    Private Sub mnuSaveTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveTable.Click
        Me.OnSaveTable()
    End Sub

    Private Sub mnuNewTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewTable.Click
        Me.OnNewTable()
    End Sub
    ''' <summary>
    ''' Replacing the instance discards all entered users and passwords; because MappedDrives is
    ''' declared WithEvents, assigning the new object moves the Info handler onto it.
    ''' </summary>
    Public Sub OnNewTable()
        Try
            Me.MappedDrives = New startup.MappedComps
            Me.MappedDrives.RefreshUserDrives()
            Me._LoadTable = False
            Me.BuildTree()
        Catch ex As Exception
            logerr(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole tree on each call. Each computer becomes a top-level node whose text is
    ''' its CompName. Its children are the "_User = " line, any red warnings, then one "X: =  path"
    ''' line per drive. onUpdateUser and GetParentName recover the computer by reading the top-level
    ''' node text, and a left click opens the editor only on a line starting with "_", so both
    ''' formats must stay as they are.
    ''' </summary>
    Public Sub BuildTree()
        Try
            Me.tv1.Nodes.Clear()
            Dim i As Integer
            Dim k As Integer
            Dim j As TreeNode
            Dim m As TreeNode
            If (Me.MappedDrives.Count > 0) Then
                With Me.tv1
                    For i = 0 To (Me.MappedDrives.Count - 1)
                        j = .Nodes.Add(Me.MappedDrives(i).CompName)
                        With Me.MappedDrives(i)
                            Dim bMissingUser As Boolean = False
                            j.Nodes.Add("_User = " + .User)
                            ' An empty user adds two red lines: this warning and, further down,
                            ' the prompt to click _user or press Insert.
                            If (.User.Length = 0) Then
                                bMissingUser = True
                                m = j.Nodes.Add("<EM>WARNING: A user name is required if drives are used in manifest.")
                                m.ForeColor = Color.Red
                            End If
                            ' Checked separately from the user, so a computer can show the
                            ' password warning alone.
                            If (.GetDATAPW.Length = 0) Then
                                m = j.Nodes.Add("<EP>WARNING: A blank password is being used.")
                                m.ForeColor = Color.Red
                            End If
                            If (bMissingUser) Then
                                m = j.Nodes.Add("<EZ>Please click on _user or press 'ins' to update.")
                                m.ForeColor = Color.Red
                            End If
                            If (.CountDrives > 0) Then
                                For k = 0 To (.CountDrives - 1)
                                    j.Nodes.Add(.GetDriveInfo(k).Drive + ": =  " + .GetDriveInfo(k).DrivePath)
                                Next k
                            End If
                        End With
                    Next i
                End With
            Else
                ' Set true after a load or save, meaning the saved file held no computers rather
                ' than the scan finding none.
                If Me._LoadTable Then
                    Me.tv1.Nodes.Add("Empty saved mapping table.")
                Else
                    Me.tv1.Nodes.Add("Curently no computers found for mapping table.")
                End If
                Me.tv1.Nodes.Add("If you've recently added mapped drives please refresh to show in table.")
            End If
            Me.tv1.ExpandAll()
            ' Leaves nothing selected after the rebuild. The background color is then reset from
            ' the collection's dirty state.
            Me.tv1.SelectedNode = Nothing
            Me.OnDirtyEntry()
        Catch ex As Exception
            logerr(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' True while the shown contents match the saved file (after load or save); refresh, new table
    ''' and user edits set it false.
    ''' </summary>
    Private _LoadTable As Boolean = False
    Public Sub OnRefreshTable()
        Try
            Me.MappedDrives.RefreshUserDrives()
            Me._LoadTable = False
            Me.BuildTree()
        Catch ex As Exception
            logerr(ex.ToString)
        End Try
    End Sub
    Public Sub OnLoadTable()
        Try
            Me.MappedDrives.ReadFileInfo()
            Me._LoadTable = True
            Me.BuildTree()
        Catch ex As Exception
            logerr(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reads ScheduleNow from both the native and the Wow6432Node registry paths, with 0 when the
    ''' value is absent. A nonzero value in either path refuses the save and shows a warning. Saving
    ''' does not rebuild the tree.
    ''' </summary>
    Public Sub OnSaveTable()
        'alert not to change while a backup
        Dim nSchedule32 As Integer = CInt(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\ElnoVel\Archive Client", "ScheduleNow", 0))
        Dim nSchedule64 As Integer = CInt(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\ElnoVel\Archive Client", "ScheduleNow", 0))
        If (nSchedule32 <> 0) Or (nSchedule64 <> 0) Then
            MessageBox.Show("Mapped drives can not be changed while a backup is in progress.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Try
                Me.MappedDrives.WriteFileInfo()
                Me._LoadTable = True
            Catch ex As Exception
                logerr(ex.ToString)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Indexed both by position (BuildTree, GetDirtyComps) and by computer name (onUpdateUser);
    ''' WithEvents routes its Info event to UpdateStatusInfo.
    ''' </summary>
    Friend WithEvents MappedDrives As New startup.MappedComps
    ''' <summary>
    ''' LightCyan marks unsaved changes, Snow marks none.
    ''' </summary>
    Private Sub OnDirtyEntry()
        If (MappedDrives.IsDirty) Then
            Me.tv1.BackColor = Color.LightCyan
        Else
            Me.tv1.BackColor = Color.Snow
        End If
    End Sub
    ''' <summary>
    ''' Collects every computer with an empty User into one comma-separated string. For example, A
    ''' and B missing gives "Computers missing user information: A, B". nCount puts a separator only
    ''' before the second and later names. The flag is only ever set to True here, so callers start
    ''' with it False and use the string only when it comes back True.
    ''' </summary>
    Private Function GetDirtyComps(ByRef nHasDirty As Boolean) As String
        Dim bHasDirty As Boolean = False
        Dim sComps As String = "Computers missing user information: "
        Dim i, j, k As Integer
        Dim nCount As Integer
        Dim bDirty As Boolean
        Try
            If (Me.MappedDrives.Count > 0) Then
                For i = 0 To (Me.MappedDrives.Count - 1)
                    With Me.MappedDrives(i)
                        bDirty = False
                        If (.User.Length = 0) Then
                            bDirty = True
                            bHasDirty = True
                            nCount += 1
                            If (nCount > 1) Then
                                sComps &= ", "
                            End If
                            sComps += .CompName
                        End If
                    End With
                Next i
            End If
            If (bHasDirty) Then
                nHasDirty = bHasDirty
                Return sComps
            End If
        Catch ex As Exception
            logerr(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Status text is built as GoodReminder1, the message, then a blank line and the missing-user
    ''' list when there is one. Refresh repaints at once rather than waiting for the message loop.
    ''' </summary>
    Private Sub UpdateStatusInfo(ByVal st As String) Handles MappedDrives.Info
        Dim bHasDirty As Boolean
        Dim sDirty As String = GetDirtyComps(bHasDirty)
        If (bHasDirty) Then
            st = st + vbCrLf + vbCrLf + sDirty
        End If
        OnDirtyEntry()
        Me.StatusInfo.Text = GoodReminder1 + vbCrLf + st
        Me.Refresh()
    End Sub
    Friend Sub DeleteEntry()
    End Sub
    Private Sub mnuUpdateUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateUser.Click
        onUpdateUser()
    End Sub
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        DeleteEntry()
    End Sub

    ''' <summary>
    ''' Insert opens the user editor, but only with a selection, since onUpdateUser reads
    ''' SelectedNode directly.
    ''' </summary>
    Private Sub tv1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tv1.KeyUp
        If (e.KeyCode = Keys.Delete) Then
        End If
        If (e.KeyCode = Keys.Insert) Then
            If Not Me.tv1.SelectedNode Is Nothing Then
                onUpdateUser()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the saved table when its file exists, otherwise scans the currently mapped drives.
    ''' </summary>
    Private Sub FrmSetUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If (System.IO.File.Exists(filelist.FoundRemoteDrives)) Then
                Me.OnLoadTable()
                Me._LoadTable = True
            Else
                Me.OnRefreshTable()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuHelp.Click
        OnHelp()
    End Sub
    Private Sub OnHelp()
        UpdateStatusInfo(HelpText)
    End Sub

    ''' <summary>
    ''' Buttons are matched by position: 0 new, 1 load, 2 save, 3 refresh, 4 help. Reordering the
    ''' toolbar changes which action runs.
    ''' </summary>
    Private Sub TBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tBar1.ButtonClick
        Dim i As Integer = Me.tBar1.Buttons.IndexOf(e.Button)
        Select Case i
            Case 0
                Me.OnNewTable()
            Case 1
                Me.OnLoadTable()
            Case 2
                Me.OnSaveTable()
            Case 3
                Me.OnRefreshTable()
            Case 4
                Me.OnHelp()
        End Select

    End Sub

    ''' <summary>
    ''' First asks about computers without a user: Yes cancels the close and returns to the tree, No
    ''' goes on. Then, if the collection is dirty, offers to save. The form still closes if that
    ''' save is refused because a backup is running.
    ''' </summary>
    Private Sub FrmSetUser_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim sDirty As String
        Dim bDirty As Boolean
        sDirty = GetDirtyComps(bDirty)
        If (bDirty) Then
            Dim d As DialogResult
            d = MessageBox.Show("Not all computers have user/password information. " + vbCrLf + sDirty + vbCrLf + "Would you like to go back and correct?", "Mapped computer drives need user/password if used in manifest", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            If (d = DialogResult.Yes) Then
                Me.tv1.SelectedNode = Nothing
                e.Cancel = True
                Exit Sub
            End If
        End If
        If (Me.MappedDrives.IsDirty) Then
            Dim mb As DialogResult
            mb = MessageBox.Show("Possible unsaved changes to mapping information.  Would you like to save now?", "Changes since last save", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            If (mb = DialogResult.Yes) Then
                Me.OnSaveTable()
            End If
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub tv1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tv1.AfterSelect
    End Sub

    ''' <summary>
    ''' A top-level node is itself the computer; any child returns its parent's text. This matches
    ''' the two-level tree from BuildTree.
    ''' </summary>
    Private Function GetParentName(ByVal nNode As TreeNode) As String
        If nNode.Parent Is Nothing Then
            Return nNode.Text
        Else
            Return nNode.Parent.Text
        End If
    End Function
    ''' <summary>
    ''' Resolves the computer name the same way as GetParentName and looks it up by name, doing
    ''' nothing when it is not found. After the modal FrmUpdateUser closes, it redraws the tree and
    ''' status with _LoadTable false, since the entry may have changed. The empty message leaves
    ''' only the reminder and missing-user list.
    ''' </summary>
    Friend Sub onUpdateUser()
        Try
            Dim sName As String
            If (Me.tv1.SelectedNode.Parent Is Nothing) Then
                sName = Me.tv1.SelectedNode.Text
            Else
                sName = Me.tv1.SelectedNode.Parent.Text
            End If
            Dim mc As startup.MapComp
            mc = MappedDrives(sName)
            If (mc Is Nothing) Then Exit Sub

            Dim f As New FrmUpdateUser
            f.SetComp(mc)
            f.ShowDialog()

            Me.tv1.SelectedNode = Nothing
            Me._LoadTable = False
            Me.BuildTree()
            Me.UpdateStatusInfo("")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tv1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tv1.MouseUp
        ' Right click selects the node under the pointer and shows the popup, with the update item
        ' naming the node's computer.
        If e.Button = MouseButtons.Right Then
            Try
                Dim nNode As TreeNode
                nNode = tv1.GetNodeAt(e.X, e.Y)
                If nNode Is Nothing Then Exit Sub

                Dim sName As String
                sName = GetParentName(nNode)

                tv1.SelectedNode = nNode
                Me.mnuUpdateUser.Text = "&Update User/Password for " + sName
                Me.PopupTree.Show(Me.tv1, New System.Drawing.Point(e.X, e.Y))
            Catch ex As Exception

            End Try
        End If

        ' Left click selects the node and opens the editor only for the "_User = " line.
        If e.Button = MouseButtons.Left Then
            Try
                Dim nNode As TreeNode
                nNode = tv1.GetNodeAt(e.X, e.Y)
                If nNode Is Nothing Then Exit Sub

                tv1.SelectedNode = nNode

                ' A text longer than five characters starting with "_" identifies the user line,
                ' since BuildTree gives no other line that prefix.
                If Not nNode.Text Is Nothing And nNode.Text.Length > 5 Then
                    Dim s As String = nNode.Text.Substring(0, 1)
                    If s = "_" Then
                        onUpdateUser()
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
End Namespace
