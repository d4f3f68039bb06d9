' Stand-in helper: the calls into the mpr stand-in (libmpr.so), which holds the one simulated
' network that the Scripting and WScript.Network stand-ins share.
Imports System.Runtime.InteropServices
Imports System.Text

Friend Module Mpr
    <StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Ansi)>
    Friend Structure NETRESOURCE
        Public dwScope As Integer
        Public dwType As Integer
        Public dwDisplayType As Integer
        Public dwUsage As Integer
        Public lpLocalName As String
        Public lpRemoteName As String
        Public lpComment As String
        Public lpProvider As String
    End Structure

    <DllImport("mpr", CharSet:=CharSet.Ansi)>
    Friend Function WNetAddConnection2A(ByRef lpNetResource As NETRESOURCE, ByVal lpPassword As String, ByVal lpUserName As String, ByVal dwFlags As Integer) As Integer
    End Function

    <DllImport("mpr", CharSet:=CharSet.Ansi)>
    Friend Function WNetCancelConnection2A(ByVal lpName As String, ByVal dwFlags As Integer, ByVal fForce As Integer) As Integer
    End Function

    <DllImport("mpr", CharSet:=CharSet.Ansi)>
    Friend Function WNetGetConnectionA(ByVal lpLocalName As String, ByVal lpRemoteName As StringBuilder, ByRef lpnLength As Integer) As Integer
    End Function

    ''' <summary>The share that a letter ("G:") is mapped to, or Nothing when it is not mapped.</summary>
    Friend Function ShareOf(ByVal letterColon As String) As String
        Dim remote As New StringBuilder(260)
        If WNetGetConnectionA(letterColon, remote, remote.Capacity) = 0 Then Return remote.ToString()
        Return Nothing
    End Function
End Module
