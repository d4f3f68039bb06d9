''' <summary>
''' The rules of the mapped-drives table (startup.MappedComps) that the window rests on.
''' </summary>
Public Class TableTests
    Inherits NetTest

    <Fact>
    Public Sub RefreshGroupsByComputerAndIsDirtyOnlyAfterAChange()
        ' Two shares of one server, the second written in lower case.
        Map("G", "\\SRV1\docs")
        Map("K", "\\srv1\other")
        Dim table As New startup.MappedComps
        Dim info As String = Nothing
        AddHandler table.Info, Sub(st) info = st
        table.RefreshUserDrives()
        ' Both drives join one computer, named as first seen. K is the second drive because
        ' letters are enumerated from A to Z.
        Assert.Equal(1, table.Count)
        Assert.Equal("\\srv1\other", table("SRV1").GetDriveInfo(1).DrivePath)
        Assert.Equal("Refreshed: 1 computers, 2 mapped drives.", info)
        ' A table that was empty before the refresh is dirty after it.
        Assert.True(table.IsDirty)
        table.WriteFileInfo()
        table.RefreshUserDrives()
        ' After a save, a refresh that finds the same drives leaves the table clean.
        Assert.False(table.IsDirty)
        table(0).SetUser("bob", "pw")
        ' SetUser alone makes the table dirty.
        Assert.True(table.IsDirty)
        MapNetworkDrive.UnMapDrive("G", False, True)
        MapNetworkDrive.UnMapDrive("K", False, True)
        Map("H", "\\SRV2\pub")
        table.RefreshUserDrives()
        ' SRV1 lost all its drives and drops out, leaving SRV2 as the only computer.
        Assert.Null(table("SRV1"))
        Assert.Equal("SRV2", table(0).CompName)
    End Sub

    <Fact>
    Public Sub SavedTableHasARowADriveAndLoadsGroupedByComputer()
        Map("G", "\\SRV1\docs")
        Map("H", "\\SRV2\pub")
        Map("K", "\\SRV1\other")
        Dim table As New startup.MappedComps
        table.RefreshUserDrives()
        table("SRV1").SetUser("bob", "pw1")
        table("SRV2").SetUser("al", "pw2")
        table.WriteFileInfo()
        Dim saved As New dbDrivesInfo
        saved.ReadXml(filelist.FoundRemoteDrives)
        ' There is one row per drive, not per computer, and each row carries its computer's user
        ' and password.
        Assert.Equal(3, saved.Drives.Count)
        Assert.Equal({"G", "\\SRV1\docs", "bob", "pw1"}, {saved.Drives(0).LocalDrive, saved.Drives(0).RemoteDrive, saved.Drives(0).UserName, saved.Drives(0).Password})
        Assert.True(saved.Drives(0).IsRemote)
        Dim loaded As New startup.MappedComps
        loaded.ReadFileInfo()
        ' Loading groups the three rows back into two computers, in the order they were saved.
        Assert.Equal(2, loaded.Count)
        Assert.Equal({"K", "\\SRV1\other"}, {loaded("SRV1").GetDriveInfo(1).Drive, loaded("SRV1").GetDriveInfo(1).DrivePath})
        Assert.Equal("al", loaded("SRV2").User)
        Assert.Equal("pw2", loaded("SRV2").GetDATAPW)
        ' A freshly loaded table is clean.
        Assert.False(loaded.IsDirty)
    End Sub

    <Fact>
    Public Sub AnEmptyTableSaysWhetherItWasFoundOrLoaded()
        Dim f = OpenWindow()
        ' With no saved file, the window refreshes from the network and shows the not-found text.
        ' After that empty table is saved, Open shows the empty-saved text instead.
        Assert.StartsWith("Curently no computers found for mapping table." + vbLf, TreeText(f))
        f.mnuSaveTable.PerformClick()
        f.mnuLoadtable.PerformClick()
        Assert.StartsWith("Empty saved mapping table." + vbLf, TreeText(f))
    End Sub
End Class
