' Wraps a FileSystemObject Drive in MCPDriveInfo and caches whether it is ready, so properties
' that need mounted media return defaults instead of querying an unready drive. Shared helpers
' build a NetDrive for a letter and format its status for the user. Assigning dr must come first,
' because it sets the cached ready flag; UpdateAvailable or IsReady(True) refresh that flag later.
Imports System.Runtime.InteropServices

''' <summary>
''' Being a structure, it is copied on assignment, so refreshing readiness on a copy leaves the
''' original's cached flag unchanged.
''' </summary>
Public Structure MCPDriveInfo
    Public Sub UpdateAvailable()
        _IsReady = dr.IsReady
    End Sub
    Private _dr As Scripting.Drive
    Public ReadOnly Property IsNull() As Boolean
        Get
            Return _dr Is Nothing
        End Get

    End Property
    ''' <summary>
    ''' The value assigned must not be Nothing, since the setter reads its IsReady at once. The
    ''' cached flag then holds until an explicit refresh.
    ''' </summary>
    Public Property dr() As Scripting.Drive
        Get
            Return _dr
        End Get
        Set(ByVal nValue As Scripting.Drive)
            _dr = nValue
            _IsReady = _dr.IsReady
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing when the cached flag says not ready, as do the other media properties below.
    ''' DriveLetter, DriveType, Path and ShareName only need a non-null drive.
    ''' </summary>
    Public ReadOnly Property AvailableSpace()
        Get
            If IsReady Then
                Return _dr.AvailableSpace
            End If
        End Get
    End Property

    Public ReadOnly Property DriveLetter() As String
        Get
            If Not IsNull Then
                Return _dr.DriveLetter
            End If
        End Get
    End Property

    Public ReadOnly Property DriveType() As Scripting.DriveTypeConst
        Get
            If Not IsNull Then
                Return _dr.DriveType
            End If
        End Get
    End Property

    Public ReadOnly Property FileSystem() As String
        Get
            If IsReady Then
                Return _dr.FileSystem
            End If
        End Get
    End Property

    Public ReadOnly Property FreeSpace() As [Object]
        Get
            If IsReady Then
                Return _dr.FreeSpace
            End If
        End Get
    End Property
    Private _IsReady As Boolean
    Public ReadOnly Property IsReady() As Boolean
        Get
            Return _IsReady
        End Get
    End Property
    ''' <summary>
    ''' Passing True re-reads readiness from the drive and stores it, like UpdateAvailable does;
    ''' passing False just returns the cached flag.
    ''' </summary>
    Public ReadOnly Property IsReady(ByVal nUpdateCheck As Boolean) As Boolean
        Get
            If nUpdateCheck Then
                _IsReady = dr.IsReady
            End If
            Return _IsReady
        End Get
    End Property

    Public ReadOnly Property Path() As String
        Get
            If Not IsNull Then
                Return _dr.Path
            End If
        End Get
    End Property

    Public ReadOnly Property RootFolder() As Scripting.Folder
        Get
            If IsReady Then
                Return _dr.RootFolder
            End If
        End Get
    End Property

    Public ReadOnly Property SerialNumber() As Integer
        Get
            If IsReady Then
                Return _dr.SerialNumber
            End If
        End Get
    End Property

    Public ReadOnly Property ShareName() As String
        Get
            If Not IsNull Then
                Return _dr.ShareName
            End If
        End Get
    End Property

    Public ReadOnly Property TotalSize() As [Object]
        Get
            If IsReady Then
                Return _dr.TotalSize
            End If
        End Get
    End Property

    Public ReadOnly Property VolumeName() As String
        Get
            If IsReady Then
                Return _dr.VolumeName
            End If
        End Get
    End Property

End Structure
''' <summary>
''' Callers are directed to cWshNetwork by the Obsolete attribute.
''' </summary>
<Obsolete("Use cWshNetwork class for network drives")> _
Public Class NetworkHelper

    ''' <summary>
    ''' Builds three lines: the letter, the numeric code and its text. For a local G: this gives
    ''' "For drive: G", "Status: 2250" and "The device specified is not a redirected device."
    ''' </summary>
    Public Shared Function UserInfo(ByVal nNetdrive As Netstuff.NetDrive) As String
        Return "For drive: " + nNetdrive.DriveLetter + _
                vbCrLf + "Status: " + CStr(nNetdrive.Errcode) + _
                vbCrLf + Netstuff.GetErrorMess(nNetdrive.Errcode)
    End Function

    ''' <summary>
    ''' A structure local needs no New. SetUncDrive fills it in, and a copy of it is returned.
    ''' </summary>
    Public Shared Function GetPath(ByVal nDriveLetter As String) As Netstuff.NetDrive
        Dim tNetdrive As Netstuff.NetDrive
        tNetdrive.SetUncDrive(nDriveLetter)
        Return tNetdrive
    End Function

End Class
