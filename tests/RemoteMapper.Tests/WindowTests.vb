Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' The jobs of the "Setup Mapped Drives" window, through its menus, tree and dialogs.
''' </summary>
Public Class WindowTests
    Inherits NetTest

    ''' <summary>
    ''' Registry value the window checks before saving; setting ScheduleNow to 1 makes Save refuse.
    ''' Writing it needs write access to HKEY_LOCAL_MACHINE.
    ''' </summary>
    Private Const ArchiveKey As String = "HKEY_LOCAL_MACHINE\SOFTWARE\ElnoVel\Archive Client"

    <Fact>
    Public Sub StartWithoutASavedTableListsTheMappedComputers()
        Map("G", "\\SRV1\docs")
        Map("K", "\\SRV1\other")
        Map("H", "\\SRV2\pub")
        Dim f = OpenWindow()
        Dim tree As String = TreeText(f)
        ' Each computer lists its user line and its drives, and an empty user adds the user-name
        ' warning, the blank-password warning and the hint line.
        For Each expected As String In {"SRV1", "  G: =  \\SRV1\docs", "  K: =  \\SRV1\other", "SRV2", "  H: =  \\SRV2\pub", "  _User = ",
                                        "  <EM>WARNING: A user name is required if drives are used in manifest.",
                                        "  <EP>WARNING: A blank password is being used.", "  <EZ>Please click on _user or press 'ins' to update."}
            Assert.Contains(expected + vbLf, tree)
        Next
        ' There is one top-level node per computer, and SRV1 holds two drives.
        Assert.Equal(2, f.tv1.Nodes.Count)
        Assert.Contains("Computers missing user information: SRV1, SRV2", f.StatusInfo.Text)
    End Sub

    <Fact>
    Public Sub StartWithASavedTableShowsTheSavedTable()
        Map("G", "\\SRV1\docs")
        Dim f = OpenWindow()
        ' The window's table is set directly and saved, so the next window finds a saved file.
        f.MappedDrives("SRV1").SetUser("bob", "pw")
        f.mnuSaveTable.PerformClick()
        MapNetworkDrive.UnMapDrive("G", False, True)
        Map("H", "\\SRV2\pub")
        ' The new window loads the saved table instead of the network. SRV2, mapped after the
        ' save, is therefore missing, and bob's user line comes before the drive.
        Dim tree As String = TreeText(OpenWindow())
        Assert.Contains("  _User = bob" + vbLf + "  G: =  \\SRV1\docs", tree)
        Assert.DoesNotContain("SRV2", tree)
    End Sub

    <Fact>
    Public Sub RefreshShowsNewDrivesAndKeepsTheUsers()
        Map("G", "\\SRV1\docs")
        Dim f = OpenWindow()
        f.MappedDrives("SRV1").SetUser("bob", "pw")
        ' H is mapped through WScript.Network after the window opened, so only Refresh can show
        ' it.
        cWshNetwork.MapNetworkDrive("Hx", "\\SRV2\pub")
        f.mnuRefreshTable.PerformClick()
        Dim tree As String = TreeText(f)
        Assert.Contains("SRV1" + vbLf + "  _User = bob" + vbLf + "  G: =  \\SRV1\docs", tree)
        Assert.Contains("SRV2" + vbLf, tree)
        Assert.Contains("  H: =  \\SRV2\pub", tree)
        ' Refresh reuses SRV1's MapComp, so the password survives as well as the user.
        Assert.Equal("pw", f.MappedDrives("SRV1").GetDATAPW)
    End Sub

    <Fact>
    Public Sub NewTableKeepsTheComputersAndClearsTheUsers()
        Map("G", "\\SRV1\docs")
        Dim f = OpenWindow()
        f.MappedDrives("SRV1").SetUser("bob", "pw")
        ' New keeps the computers but empties the user and password, which brings the warnings
        ' back.
        f.mnuNewTable.PerformClick()
        Assert.Contains("SRV1" + vbLf + "  _User = " + vbLf + "  <EM>", TreeText(f))
        Assert.Equal("", f.MappedDrives("SRV1").GetDATAPW)
    End Sub

    <Fact>
    Public Sub SaveWritesTheTableAndOpenBringsItBack()
        Map("G", "\\SRV1\docs")
        Dim f = OpenWindow()
        f.MappedDrives("SRV1").SetUser("bob", "pw")
        f.mnuSaveTable.PerformClick()
        Assert.True(File.Exists(filelist.FoundRemoteDrives))
        f.MappedDrives("SRV1").SetUser("eve", "x")
        ' Open replaces the unsaved eve/x with the saved bob/pw.
        f.mnuLoadtable.PerformClick()
        Assert.Contains("  _User = bob" + vbLf, TreeText(f))
        Assert.Equal("pw", f.MappedDrives("SRV1").GetDATAPW)
    End Sub

    <Fact>
    Public Sub SaveWritesNothingWhileABackupRuns()
        Map("G", "\\SRV1\docs")
        Dim f = OpenWindow()
        Registry.SetValue(ArchiveKey, "ScheduleNow", 1)
        Try
            Using d As New Dialogs(Dialogs.Answer(DialogResult.OK))
                f.mnuSaveTable.PerformClick()
                ' Save shows a single WARNING box, which Dialogs answers with OK.
                Assert.Equal({"WARNING"}, d.Captions)
            End Using
        Finally
            ' The value is removed in Finally so that it does not make saves refuse in other
            ' tests.
            Registry.LocalMachine.OpenSubKey("SOFTWARE\ElnoVel\Archive Client", True).DeleteValue("ScheduleNow")
        End Try
        ' Nothing was written, and the table stays dirty.
        Assert.False(File.Exists(filelist.FoundRemoteDrives))
        Assert.True(f.MappedDrives.IsDirty)
    End Sub

    <Fact>
    Public Sub ClickOnTheUserLineSetsUserAndPassword()
        Map("G", "\\SRV1\docs")
        Dim f = OpenWindow()
        f.mnuSaveTable.PerformClick()
        ' The tree is Snow after a save and turns LightCyan after the change below, so here the
        ' colour follows the dirty state.
        Assert.Equal(Color.Snow, f.tv1.BackColor)
        Using d As New Dialogs(Dialogs.UserPassword("bob", "pw"))
            ' Clicking the user line opens FrmUpdateUser, which Dialogs fills with bob/pw and
            ' confirms.
            ClickLine(f, Line(f, "SRV1", "_User = "))
            Assert.Equal({"Update User/Password"}, d.Captions)
        End Using
        ' With a user and password set, every warning line is gone, leaving exactly the user line
        ' and the drive line.
        Assert.Equal("SRV1" + vbLf + "  _User = bob" + vbLf + "  G: =  \\SRV1\docs" + vbLf, TreeText(f))
        Assert.Equal(Color.LightCyan, f.tv1.BackColor)
    End Sub

    <Fact>
    Public Sub OnlyUserLinesInsAndTheTreeMenuOpenTheDialog()
        Map("G", "\\SRV1\docs")
        Dim f = OpenWindow()
        Using d As New Dialogs(Dialogs.Answer(DialogResult.Cancel))
            ' Clicks on a drive line or a warning line open nothing. DoEvents lets the answering
            ' timer run, so any dialog would have been caught.
            ClickLine(f, Line(f, "SRV1", "G: "))
            ClickLine(f, Line(f, "SRV1", "<EM>"))
            Application.DoEvents()
            Assert.Empty(d.Captions)
        End Using
        ' Ins on a drive line opens its computer's dialog; an empty user keeps the warnings.
        f.tv1.SelectedNode = Line(f, "SRV1", "G: ")
        Using d As New Dialogs(Dialogs.UserPassword("", "pw"))
            ' Ins works from a drive line and opens the dialog for that line's computer.
            PressKey(f, Keys.Insert)
            Assert.Single(d.Captions)
        End Using
        Assert.Contains("  <EM>WARNING", TreeText(f))
        ' The password was set, so the blank-password warning is gone while the missing-user
        ' warning stays.
        Assert.DoesNotContain("<EP>", TreeText(f))
        ' Cancel changes nothing.
        f.tv1.SelectedNode = f.tv1.Nodes(0)
        Using d As New Dialogs(Sub(u)
                                   CType(u, UserInterface.FrmUpdateUser).txtUser.Text = "zed"
                                   CType(u, UserInterface.FrmUpdateUser).cmdCancel.PerformClick()
                               End Sub)
            ' The Update User menu opens the dialog for the selected computer node, and Cancel
            ' discards the typed zed.
            f.mnuUpdateUser.PerformClick()
        End Using
        Assert.Equal("", f.MappedDrives("SRV1").User)
    End Sub

    <Fact>
    Public Sub HelpShowsTheKeysAndTheComputersWithoutAUser()
        Map("G", "\\SRV1\docs")
        Map("H", "\\SRV2\pub", "al")
        Dim f = OpenWindow()
        f.MappedDrives("SRV2").SetUser("al", "pw")
        ' Help lists the keys and then only the computers that still have no user.
        f.MnuHelp.PerformClick()
        Assert.Contains("F5 refreshes current mapped drives table", f.StatusInfo.Text)
        Assert.EndsWith("Computers missing user information: SRV1", f.StatusInfo.Text)
    End Sub

    <Fact>
    Public Sub ExitAsksForMissingUsersAndUnsavedChanges()
        Map("G", "\\SRV1\docs")
        Dim f = OpenWindow()
        Using d As New Dialogs(Dialogs.Answer(DialogResult.Yes))
            ' Exit asks first when a computer lacks a user; answering Yes here leaves the window
            ' open.
            f.mnuExit.PerformClick()
            Assert.Equal({"Mapped computer drives need user/password if used in manifest"}, d.Captions)
        End Using
        Assert.True(f.Visible)
        f.MappedDrives("SRV1").SetUser("bob", "pw")
        Using d As New Dialogs(Dialogs.Answer(DialogResult.Yes))
            ' With users set but not saved, cancel asks about the changes; Yes saves the table and
            ' closes the window.
            f.cmdCancel.PerformClick()
            Assert.Equal({"Changes since last save"}, d.Captions)
        End Using
        Assert.True(File.Exists(filelist.FoundRemoteDrives))
        Assert.False(f.Visible)
    End Sub
End Class
