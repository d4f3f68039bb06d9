' Stand-in for WScript.Network, which cWshNetwork makes with CreateObject. It maps and removes
' drives in the simulated network of the mpr stand-in, and fails as the COM object does: a
' COMException whose ErrorCode is &H8007xxxx of the Win32 code, or a FileNotFoundException for a
' network name that is not \\server\share.
Imports System.Runtime.InteropServices

Namespace WScript
    <ProgId("WScript.Network")>
    Public Class Network
        Private Const ERROR_BAD_NET_NAME As Integer = 67

        Public Sub MapNetworkDrive(ByVal LocalName As String, ByVal RemoteName As String, Optional ByVal UpdateProfile As Object = Nothing,
                                   Optional ByVal UserName As Object = Nothing, Optional ByVal Password As Object = Nothing)
            Dim nr As New Mpr.NETRESOURCE With {.dwType = 1, .lpLocalName = LocalName, .lpRemoteName = RemoteName}
            Check(Mpr.WNetAddConnection2A(nr, CStr(Password), CStr(UserName), 0))
        End Sub

        Public Sub RemoveNetworkDrive(ByVal Name As String, Optional ByVal Force As Object = Nothing, Optional ByVal UpdateProfile As Object = Nothing)
            Check(Mpr.WNetCancelConnection2A(Name, 0, 0))
        End Sub

        Private Shared Sub Check(ByVal code As Integer)
            If code = ERROR_BAD_NET_NAME Then Throw New IO.FileNotFoundException("The network name cannot be found.")
            If code <> 0 Then Throw New COMException("Network error " & code, &H80070000 Or code)
        End Sub
    End Class
End Namespace
