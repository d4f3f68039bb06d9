' Maps a drive letter to a UNC share and unmaps it through the ANSI WNet connection functions in
' mpr.dll, and turns their return codes into readable text. MapDrive and UnMapDrive both normalise
' the letter to the "X:" form, choose the profile flag, log the request and hand back the raw
' Win32 result as a MapDriveError. GetError then converts that value to a message. No state is
' kept between calls, so the three shared methods can be called in any order.
Option Explicit On 

Imports System.Runtime.InteropServices

Public NotInheritable Class MapNetworkDrive

    ''' <summary>
    ''' Win32 codes that WNetAddConnection2 and WNetCancelConnection2 may return. A call's return
    ''' value is cast straight to this type, so a code not listed here still comes back, just as an
    ''' unnamed value.
    ''' </summary>
    Public Enum MapDriveError As Integer
        ERR_NONE = 0
        NET_ERROR_ACCESS_DENIED = 5
        ERROR_BAD_DEV_TYPE = 66
        ERROR_BAD_NET_NAME = 67
        ERROR_ALREADY_ASSIGNED = 85
        ERROR_INVALID_PASSWORD = 86
        ERROR_BUSY = 170
        ERROR_BAD_DEVICE = 1200
        ERROR_DEVICE_ALREADY_REMEMBERED = 1202
        ERROR_NO_NET_OR_BAD_PATH = 1203
        ERROR_BAD_PROVIDER = 1204
        ERROR_CANNOT_OPEN_PROFILE = 1205
        ERROR_BAD_PROFILE = 1206
        ERROR_EXTENDED_ERROR = 1208
        ERROR_SESSION_CREDENTIAL_CONFLICT = 1219
        ERROR_NO_NETWORK = 1222
        ERROR_CANCELLED = 1223
        ERROR_NOT_CONNECTED = 2250
        ERROR_OPEN_FILES = 2401
        ERROR_DEVICE_IN_USE = 2404
    End Enum

    ''' <summary>
    ''' Mirrors the native NETRESOURCE with ANSI strings, matching the A entry points. Only dwType,
    ''' lpLocalName and lpRemoteName are filled in; the rest stay zero or Nothing, and Nothing
    ''' marshals as a null pointer, so the system picks the provider itself.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1, _
            CharSet:=CharSet.Ansi)> _
        Private Structure NETRESOURCE
        Public dwScope As Integer
        Public dwType As Integer
        Public dwDisplayType As Integer
        Public dwUsage As Integer
        Public lpLocalName As String
        Public lpRemoteName As String
        Public lpComment As String
        Public lpProvider As String
    End Structure

    ''' <summary>
    ''' SetLastError is requested, but callers read the outcome from the return value, which is the
    ''' error code itself and zero on success.
    ''' </summary>
    <DllImport("mpr.dll", _
        EntryPoint:="WNetAddConnection2A", _
        SetLastError:=True, _
        ExactSpelling:=True, _
        CharSet:=CharSet.Ansi)> _
    Private Shared Function WNetAddConnection2(ByRef lpNetResource As NETRESOURCE, _
                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpPassword As String, _
                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpUserName As String, _
                        ByVal dwFlags As Integer) As Integer
    End Function

    ''' <summary>
    ''' Called with the local name such as "G:" rather than the UNC path, so it drops the mapping
    ''' held by that letter.
    ''' </summary>
    <DllImport("mpr", EntryPoint:="WNetCancelConnection2A", SetLastError:=True, _
            ExactSpelling:=True, CharSet:=CharSet.Ansi)> _
        Private Shared Function WNetCancelConnection2( _
            <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpName As String, _
            ByVal dwFlags As Integer, _
            ByVal fForce As Integer) As Integer
    End Function

    Private Const RESOURCETYPE_DISK As Integer = &H1
    ''' <summary>
    ''' When adding a connection, this flag makes the mapping persistent by remembering it in the
    ''' user profile; when cancelling, it also removes the remembered entry.
    ''' </summary>
    Private Const CONNECT_UPDATE_PROFILE As Integer = &H1
    Private Const FORCE_DISCONNECT As Integer = 1

    ''' <summary>
    ''' Builds a disk NETRESOURCE and adds the connection with the given credentials. For example,
    ''' MapDrive("g", "\\server\share", user, pw, True) maps "g:" persistently and returns ERR_NONE
    ''' on success, or ERROR_ALREADY_ASSIGNED (85) if g: is already in use.
    ''' </summary>
    Public Shared Function MapDrive( _
        ByVal driveLetter As String, _
        ByVal uncPath As String, _
        ByVal userName As String, _
        ByVal password As String, _
        ByVal updateProfile As Boolean) As MapDriveError

        Dim nr As New NETRESOURCE
        Dim flags As Integer
        nr.lpRemoteName = uncPath

        ' Accepts "G" or "G:"; a colon is added only when the last character is not one, so both
        ' inputs yield "G:".
        If Right(driveLetter, 1) = ":" Then
            nr.lpLocalName = driveLetter
        Else
            nr.lpLocalName = driveLetter + ":"
        End If

        nr.dwType = RESOURCETYPE_DISK

        ' Otherwise flags stays 0, and the mapping is not remembered in the profile.
        If updateProfile Then
            flags = CONNECT_UPDATE_PROFILE
        End If
        ' The password is masked in the log, while the user name and UNC path are written as
        ' given.
        logerr("Drive: '" + driveLetter + "'" + "uncPath: '" + uncPath + "'userName: '" + userName + "'password: '" + "********" + "'")
        Return WNetAddConnection2(nr, password, userName, flags)

    End Function

    ''' <summary>
    ''' Removes the mapping for the letter. forceDisconnect decides whether open files on the drive
    ''' make the cancel fail with ERROR_OPEN_FILES (2401) or are dropped.
    ''' </summary>
    Public Shared Function UnMapDrive( _
        ByVal driveLetter As String, _
        ByVal updateProfile As Boolean, _
        ByVal forceDisconnect As Boolean) As MapDriveError

        Dim flags As Integer
        ' CInt(True) is -1 in VB, which the API reads as a nonzero BOOL, so True forces the
        ' disconnect and False (0) does not.
        Dim force As Integer = CInt(forceDisconnect)

        If updateProfile Then
            flags = CONNECT_UPDATE_PROFILE
        End If

        If Right(driveLetter, 1) <> ":" Then
            driveLetter = driveLetter + ":"
        End If
        logerr("Unmapping Drive: '" + driveLetter + "'")
        Return WNetCancelConnection2(driveLetter, flags, force)
    End Function

    ''' <summary>
    ''' ERR_NONE gives an empty string, so callers can test the message for emptiness.
    ''' ERROR_SESSION_CREDENTIAL_CONFLICT, ERROR_NOT_CONNECTED, ERROR_OPEN_FILES and
    ''' ERROR_DEVICE_IN_USE have no case and fall to Case Else; for example, 1219 yields "Unknown
    ''' network error = 1219".
    ''' </summary>
    Public Shared Function GetError(ByVal errCode As MapDriveError) As String

        Select Case errCode
            Case MapDriveError.ERR_NONE
                Return String.Empty
            Case MapDriveError.NET_ERROR_ACCESS_DENIED
                Return "The caller does not have access to the network resource. "
            Case MapDriveError.ERROR_ALREADY_ASSIGNED
                Return "The local device specified by the lpLocalName member is already connected to a network resource."
            Case MapDriveError.ERROR_BAD_DEV_TYPE
                Return "The type of local device and the type of network resource do not match."
            Case MapDriveError.ERROR_BAD_DEVICE
                Return "The value specified by lpLocalName is invalid. "
            Case MapDriveError.ERROR_BAD_NET_NAME
                Return "The value specified by the lpRemoteName member is not acceptable to any network resource provider, either because the resource name is invalid, or because the named resource cannot be located. "
            Case MapDriveError.ERROR_BAD_PROFILE
                Return "The user profile is in an incorrect format. "
            Case MapDriveError.ERROR_BAD_PROVIDER
                Return "The value specified by the lpProvider member does not match any provider. "
            Case MapDriveError.ERROR_BUSY
                Return "The router or provider is busy, possibly initializing. The caller should retry. "
            Case MapDriveError.ERROR_CANCELLED
                Return "The attempt to make the connection was canceled by the user through a dialog box from one of the network resource providers, or by a called resource. "
            Case MapDriveError.ERROR_CANNOT_OPEN_PROFILE
                Return "The system is unable to open the user profile to process persistent connections. "
            Case MapDriveError.ERROR_DEVICE_ALREADY_REMEMBERED
                Return "An entry for the device specified by lpLocalName is already in the user profile. "
            Case MapDriveError.ERROR_EXTENDED_ERROR
                Return "A network-specific error occurred. Call the WNetGetLastError function to obtain a description of the error. "
            Case MapDriveError.ERROR_INVALID_PASSWORD
                Return "The specified password is invalid and the CONNECT_INTERACTIVE flag is not set. "
            Case MapDriveError.ERROR_NO_NET_OR_BAD_PATH
                Return "The operation cannot be performed because a network component is not started or because a specified name cannot be used. "
            Case MapDriveError.ERROR_NO_NETWORK
                Return "The network is unavailable."
            Case Else
                Return "Unknown network error = " & errCode

        End Select

    End Function

End Class
