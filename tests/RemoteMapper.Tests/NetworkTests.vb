Imports System.IO
Imports RemoteMapper.MapNetworkDrive
Imports RemoteMapper.cWshNetwork

''' <summary>
''' The network helpers, on the stand-ins' simulated network.
''' </summary>
Public Class NetworkTests
    Inherits NetTest

    <Fact>
    Public Sub MapDriveMapsALetterOnceAndUnMapDriveFreesItOnce()
        ' MapDrive takes a bare letter. Mapping the same letter again fails with
        ' ERROR_ALREADY_ASSIGNED, even for the same share and user.
        Assert.Equal(MapDriveError.ERR_NONE, MapDrive("G", "\\SRV1\docs", "bob", "pw", False))
        Dim again As MapDriveError = MapDrive("G", "\\SRV1\docs", "bob", "pw", False)
        Assert.Equal(MapDriveError.ERROR_ALREADY_ASSIGNED, again)
        Assert.Equal("The local device specified by the lpLocalName member is already connected to a network resource.", GetError(again))
        ' UnMapDrive takes "G:"; a second call finds nothing connected and returns
        ' ERROR_NOT_CONNECTED instead of ERR_NONE.
        Assert.Equal(MapDriveError.ERR_NONE, UnMapDrive("G:", False, True))
        Assert.Equal(MapDriveError.ERROR_NOT_CONNECTED, UnMapDrive("G:", False, True))
    End Sub

    <Fact>
    Public Sub MapDriveRefusesBadNamesAndASecondUserOnAServer()
        ' Two letters do not name a device, and a name with a server but no share is refused as a
        ' bad network name.
        Assert.Equal(MapDriveError.ERROR_BAD_DEVICE, MapDrive("GH", "\\SRV1\docs", "bob", "pw", False))
        Assert.Equal(MapDriveError.ERROR_BAD_NET_NAME, MapDrive("G:", "\\SRV1", "bob", "pw", False))
        Assert.Equal(MapDriveError.ERR_NONE, MapDrive("G:", "\\SRV1\docs", "bob", "pw", False))
        ' A second user on a server that is already connected as bob gives the credential-conflict
        ' code. GetError has no text for that code and falls back to the numeric message.
        Dim conflict As MapDriveError = MapDrive("K", "\\SRV1\other", "al", "pw", False)
        Assert.Equal(MapDriveError.ERROR_SESSION_CREDENTIAL_CONFLICT, conflict)
        Assert.Equal("Unknown network error = 1219", GetError(conflict))
        ' The same user succeeds even with the server written in lower case, so servers match
        ' ignoring case.
        Assert.Equal(MapDriveError.ERR_NONE, MapDrive("K", "\\srv1\other", "bob", "pw", False))
    End Sub

    <Fact>
    Public Sub WshNetworkMapsTheFirstLetterAndRemoves()
        ' Only the first letter of "Hx" is used, so the drive appears as H.
        Assert.Equal(WshNetErrs.NoError, cWshNetwork.MapNetworkDrive("Hx", "\\SRV2\pub"))
        Assert.Equal("\\SRV2\pub", NetworkHelper.GetPath("H").UncPath)
        Assert.Equal(WshNetErrs.ErrorLocalDeviceInUse, cWshNetwork.MapNetworkDrive("Hx", "\\SRV2\pub"))
        Assert.Equal(WshNetErrs.ErrorWithNetworkName, cWshNetwork.MapNetworkDrive("J", "\\bad"))
        Assert.Equal(WshNetErrs.NoError, RemoveMappedNetworkDrive("H:"))
        ' Removing a letter that is no longer mapped gives ErrorBadDeviceNameRem.
        Assert.Equal(WshNetErrs.ErrorBadDeviceNameRem, RemoveMappedNetworkDrive("H:"))
    End Sub

    <Fact>
    Public Sub WshNetworkTellsTheComErrorsApart()
        Assert.Equal(WshNetErrs.NoError, cWshNetwork.MapNetworkDrive("G", "\\SRV1\docs", False, "bob", "pw"))
        ' The COM errors are told apart by their codes: the credential conflict gives
        ' ErrorMultiConnect, and the digit "1" gives ErrorBadDeviceName.
        Assert.Equal(WshNetErrs.ErrorMultiConnect, cWshNetwork.MapNetworkDrive("K", "\\SRV1\other", False, "al", "pw"))
        Assert.Equal(WshNetErrs.ErrorBadDeviceName, cWshNetwork.MapNetworkDrive("1", "\\SRV1\other", False, "bob", "pw"))
        ' An empty name maps nothing and leaves the last code as it was.
        cWshNetwork.MapNetworkDrive("", "\\SRV3\x")
        Assert.Equal(WshNetErrs.ErrorBadDeviceName, cWshNetwork.ErrCode)
        ' K was never mapped, because the conflict refused it.
        Assert.True(NetworkHelper.GetPath("K").NotRedirect)
    End Sub

    <Fact>
    Public Sub GetPathResolvesAMappedLetterAndExplainsTheOthers()
        Map("G", "\\SRV1\docs")
        Dim nd As Netstuff.NetDrive = NetworkHelper.GetPath("G")
        Assert.Equal("\\SRV1\docs", nd.UncPath)
        Assert.False(nd.HasError)
        nd = NetworkHelper.GetPath("Q")
        Assert.True(nd.NotRedirect)
        ' UserInfo joins the letter, the status code and its message with CRLF.
        Assert.Equal("For drive: Q" + vbCrLf + "Status: 2250" + vbCrLf + "The device specified is not a redirected device.", NetworkHelper.UserInfo(nd))
        nd = NetworkHelper.GetPath("1")
        Assert.Equal(Netstuff.UNCErrCodes.ERROR_BAD_DEVICE, nd.Errcode)
        ' A name that is not a letter gives ERROR_BAD_DEVICE, which is not the not-redirected
        ' case.
        Assert.False(nd.NotRedirect)
        ' A share longer than MAX_PATH does not fit the buffer.
        Map("L", "\\SRV1\" + New String("x"c, Netstuff.MAX_PATH))
        Assert.Equal("UNC name buffer is too small.", Netstuff.GetErrorMess(NetworkHelper.GetPath("L").Errcode))
    End Sub

    <Fact>
    Public Sub DriveStatusAndDriveInfoFollowTheNetwork()
        Map("G", "\\SRV1\docs")
        ' ReportDriveStatus accepts a lower-case letter and names it in upper case.
        Assert.Equal("Drive G exists.", Impersonation.ReportDriveStatus("g"))
        Dim infos As New Dictionary(Of String, MCPDriveInfo)
        Dim fso As Scripting.FileSystemObject = CreateObject("Scripting.FileSystemObject")
        ' This is the same enumeration RefreshUserDrives uses, keyed by letter so that C and G can
        ' be checked side by side.
        For Each d As Scripting.Drive In fso.Drives
            Dim di As New MCPDriveInfo
            di.dr = d
            infos(di.DriveLetter) = di
        Next
        ' C is the root file system, so its size matches DriveInfo("/").
        Assert.Equal(New DriveInfo("/").TotalSize, CLng(infos("C").TotalSize))
        Assert.Equal(Scripting.DriveTypeConst.Fixed, infos("C").DriveType)
        Assert.Equal("\\SRV1\docs", infos("G").ShareName)
        Assert.Equal(Scripting.DriveTypeConst.Remote, infos("G").DriveType)
        ' A mapped drive has no server behind it here, so it is not ready and MCPDriveInfo gives
        ' Nothing for its size.
        Assert.False(infos("G").IsReady)
        Assert.Null(infos("G").TotalSize)
        UnMapDrive("G", False, True)
        ' Once unmapped, the letter no longer exists.
        Assert.Equal("Drive G doesn't exist.", Impersonation.ReportDriveStatus("g"))
    End Sub

    <Fact>
    Public Sub GetErrorMessageGivesTheSystemTextOrThrows()
        ' The system text ends in CRLF.
        Assert.Equal("Access is denied." + vbCrLf, Impersonation.GetErrorMessage(5))
        ' An unknown code throws a plain Exception whose message ends in a space.
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() Impersonation.GetErrorMessage(99999))
        Assert.Equal("Failed to format message for error code 99999. ", ex.Message)
    End Sub

    <Fact>
    Public Sub StartcmdRunsTheCommandInTheProgramFolder()
        ' The relative out.txt must land in MyStartPath, which shows that the command runs in the
        ' program folder.
        Dim out As String = Path.Combine(MyStartPath, "out.txt")
        File.Delete(out)
        Impersonation.startcmd("/c echo hi > out.txt")
        Assert.Equal("hi", File.ReadAllText(out).Trim())
    End Sub
End Class
