Imports System.IO

''' <summary>
''' The program's start, its folder and log, and the table of mapped computers that FrmSetUser
''' shows: the user's mapped network drives grouped by computer, with a user name and password for
''' each computer.
''' </summary>
Public Module startup
    ''' <summary>
    ''' Folder of the running assembly, fixed when the module is first used; the log file and the
    ''' saved mapping table (filelist.FoundRemoteDrives) are both built from it.
    ''' </summary>
    Public ReadOnly MyStartPath As String = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment; Application.Run returns only once
    ''' FrmSetUser has closed.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Application.Run(New UserInterface.FrmSetUser)
    End Sub

    Public Sub logerr(ByVal st As String)
        ' Appends one timestamped line ending in CRLF; AppendAllText creates the log on first use,
        ' and any IO error goes back to the caller.
        File.AppendAllText(Path.Combine(MyStartPath, "RemoteMapper.log"), Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + st + vbCrLf)
    End Sub

    ''' <summary>
    ''' "\\SERVER\share" gives "SERVER".
    ''' </summary>
    Private Function CompOf(ByVal share As String) As String
        ' Splitting on backslashes gives "", "", "SERVER", "share", so element 2 is the server, in
        ' the case it was written; a path with fewer than two backslashes throws
        ' IndexOutOfRangeException.
        Return share.Split("\"c)(2)
    End Function

    ''' <summary>
    ''' Linear search that ignores case, so "srv1" finds "SRV1"; the first match wins, and Nothing
    ''' means there is none.
    ''' </summary>
    Private Function FindComp(ByVal comps As List(Of MapComp), ByVal name As String) As MapComp
        For Each mc As MapComp In comps
            If String.Compare(mc.CompName, name, True) = 0 Then Return mc
        Next
        Return Nothing
    End Function

    Public Class MappedComps
        Public Event Info(ByVal st As String)
        Private _comps As New List(Of MapComp)
        ''' <summary>
        ''' Friend so that MapComp.SetUser can set it; only WriteFileInfo and ReadFileInfo clear it.
        ''' </summary>
        Friend _IsDirty As Boolean

        Public ReadOnly Property Count() As Integer
            Get
                Return _comps.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal i As Integer) As MapComp
            Get
                Return _comps(i)
            End Get
        End Property

        ''' <summary>
        ''' Nothing when no computer of that name is in the table.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As MapComp
            Get
                Return FindComp(_comps, name)
            End Get
        End Property

        Public ReadOnly Property IsDirty() As Boolean
            Get
                Return _IsDirty
            End Get
        End Property

        Private Function CountAllDrives() As Integer
            Dim n As Integer
            For Each mc As MapComp In _comps
                n += mc.CountDrives
            Next
            Return n
        End Function

        ''' <summary>
        ''' One line a computer and drive, with the user: it tells whether a refresh changed the
        ''' table.
        ''' </summary>
        Private Function Describe() As String
            ' The password is left out, so a refresh never reports a password change; SetUser
            ' marks those. Order counts too, so the same drives in another order compare as a
            ' change.
            Dim s As String = ""
            For Each mc As MapComp In _comps
                For k As Integer = 0 To mc.CountDrives - 1
                    s += mc.CompName + vbTab + mc.User + vbTab + mc.GetDriveInfo(k).Drive + vbTab + mc.GetDriveInfo(k).DrivePath + vbLf
                Next
            Next
            Return s
        End Function

        ''' <summary>
        ''' Reads the current network drives. Computers already in the table keep their user and
        ''' password; computers no longer mapped drop out.
        ''' </summary>
        Public Sub RefreshUserDrives()
            Dim before As String = Describe()
            ' Late-bound COM object, cast to the typed FileSystemObject so that its Drives can be
            ' enumerated.
            Dim fso As Scripting.FileSystemObject = CreateObject("Scripting.FileSystemObject")
            Dim found As New List(Of MapComp)
            For Each d As Scripting.Drive In fso.Drives
                ' MCPDriveInfo is read through dr; its DriveType, ShareName and DriveLetter decide
                ' below whether the drive is filed and under which computer.
                Dim di As New MCPDriveInfo
                di.dr = d
                If di.DriveType = Scripting.DriveTypeConst.Remote Then
                    Dim name As String = CompOf(di.ShareName)
                    ' Looking in the new list first makes every later drive of the same server
                    ' join one MapComp: G on \\SRV1\docs followed by K on \\srv1\other gives one
                    ' computer named SRV1 with two drives.
                    Dim mc As MapComp = FindComp(found, name)
                    If mc Is Nothing Then
                        ' Me(name) still searches the old list, because _comps is replaced only
                        ' after the loop. A computer found there keeps its user and password and
                        ' only its drives are rebuilt, while a new one starts with an empty user
                        ' and password.
                        mc = Me(name)
                        If mc Is Nothing Then mc = New MapComp(Me, name) Else mc._drives.Clear()
                        found.Add(mc)
                    End If
                    mc._drives.Add(New CompDrive(di.DriveLetter, di.ShareName))
                End If
            Next
            ' Computers with no remote drive left are dropped here.
            _comps = found
            ' This only sets the flag: a table that is already dirty stays dirty even when nothing
            ' changed.
            If Describe() <> before Then _IsDirty = True
            RaiseEvent Info("Refreshed: " + CStr(Count) + " computers, " + CStr(CountAllDrives()) + " mapped drives.")
        End Sub

        Public Sub ReadFileInfo()
            Dim ds As New dbDrivesInfo
            ds.ReadXml(filelist.FoundRemoteDrives)
            ' The table is emptied before the rows are read, so Me(...) below groups rows only
            ' among those already loaded. User and password come from each computer's first row,
            ' and the values on its later rows are ignored.
            _comps = New List(Of MapComp)
            For Each r As dbDrivesInfo.DrivesRow In ds.Drives
                Dim mc As MapComp = Me(CompOf(r.RemoteDrive))
                If mc Is Nothing Then
                    mc = New MapComp(Me, CompOf(r.RemoteDrive))
                    mc._User = r.UserName
                    mc._Password = r.Password
                    _comps.Add(mc)
                End If
                mc._drives.Add(New CompDrive(r.LocalDrive, r.RemoteDrive))
            Next
            ' A freshly loaded table matches the file, so it starts clean.
            _IsDirty = False
            RaiseEvent Info("Loaded " + CStr(Count) + " computers from " + filelist.FoundRemoteDrives)
        End Sub

        ''' <summary>
        ''' Writes one row per drive, repeating the computer's user and password on each row. An
        ''' empty table gives a file with no rows, and WriteXml replaces any earlier file.
        ''' </summary>
        Public Sub WriteFileInfo()
            Dim ds As New dbDrivesInfo
            For Each mc As MapComp In _comps
                For Each cd As CompDrive In mc._drives
                    Dim r As dbDrivesInfo.DrivesRow = ds.Drives.NewDrivesRow()
                    r.LocalDrive = cd.Drive
                    r.RemoteDrive = cd.DrivePath
                    r.UserName = mc.User
                    r.Password = mc.GetDATAPW
                    r.IsRemote = True
                    ds.Drives.AddDrivesRow(r)
                Next
            Next
            ds.WriteXml(filelist.FoundRemoteDrives)
            _IsDirty = False
            RaiseEvent Info("Saved " + CStr(Count) + " computers to " + filelist.FoundRemoteDrives)
        End Sub
    End Class

    ''' <summary>
    ''' A computer of the table, with the user and password used for its drives.
    ''' </summary>
    Public Class MapComp
        ''' <summary>
        ''' Back-reference so that SetUser can mark the owning table dirty.
        ''' </summary>
        Private ReadOnly _owner As MappedComps
        Friend ReadOnly _drives As New List(Of CompDrive)
        Friend _User As String = ""
        Friend _Password As String = ""
        ''' <summary>
        ''' Keeps the case of the first share seen for the server.
        ''' </summary>
        Public ReadOnly CompName As String

        Friend Sub New(ByVal owner As MappedComps, ByVal name As String)
            _owner = owner
            CompName = name
        End Sub

        Public ReadOnly Property User() As String
            Get
                Return _User
            End Get
        End Property

        Public Function GetDATAPW() As String
            Return _Password
        End Function

        ''' <summary>
        ''' Marks the table dirty even when the values are unchanged.
        ''' </summary>
        Public Sub SetUser(ByVal nUser As String, ByVal nPassword As String)
            _User = nUser
            _Password = nPassword
            _owner._IsDirty = True
        End Sub

        Public ReadOnly Property CountDrives() As Integer
            Get
                Return _drives.Count
            End Get
        End Property

        ''' <summary>
        ''' An index outside 0 to CountDrives - 1 throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Function GetDriveInfo(ByVal k As Integer) As CompDrive
            Return _drives(k)
        End Function
    End Class

    ''' <summary>
    ''' A mapped drive: its letter ("G") and its share ("\\SERVER\share").
    ''' </summary>
    Public Class CompDrive
        Public ReadOnly Drive As String
        Public ReadOnly DrivePath As String

        Friend Sub New(ByVal nDrive As String, ByVal nDrivePath As String)
            Drive = nDrive
            DrivePath = nDrivePath
        End Sub
    End Class
End Module
