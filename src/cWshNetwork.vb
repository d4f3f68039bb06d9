' Wraps the WScript.Network COM object so callers can map and unmap network drives and get back a
' status code instead of an exception. A shared constructor creates the object once, and every
' later call goes through late binding. Both public functions reset, then set, the shared _ErrCode
' and return it, so ErrCode always holds the result of the most recent call. If creation failed,
' both functions skip all work and keep returning ErrorWithCreate.
Imports System.Runtime
Public Class cWshNetwork
    ''' <summary>
    ''' Small values are this class's own states; the hex values are matched against
    ''' COMException.ErrorCode. A VB hex literal with its top bit set, such as &amp;H80070055, is a
    ''' negative Int32, so it compares equal to the signed ErrorCode.
    ''' </summary>
    Enum WshNetErrs
        NotStarted = -1
        NoError = 0
        ErrorWithCreate = 1
        ErrorWithMappingDrive = 2
        ErrorWithNetworkName = 3
        'netError like com exceptions
        ErrorBadDeviceName = &H800704B0
        ErrorLocalDeviceInUse = &H80070055
        ErrorMultiConnect = &H800704C3
        ErrorBadDeviceNameRem = &H800708CA
        ErrorBadLogon = &H80070520   'net
        ErrorUnknown = &HFF
    End Enum

    ''' <summary>
    ''' Typed As Object, so the calls made on it are late-bound and resolved at run time.
    ''' </summary>
    Private Shared _mainobj As Object
    Private Shared _IsReady As Boolean = False
    Private Shared _ErrCode As WshNetErrs = WshNetErrs.NotStarted
    ''' <summary>
    ''' Runs once, before the first use of any shared member. A failure here is permanent for the
    ''' process: IsReady stays False and ErrCode stays ErrorWithCreate.
    ''' </summary>
    Shared Sub New()
        Try
            _mainobj = CreateObject("WScript.Network")
            _IsReady = True
            _ErrCode = WshNetErrs.NoError
        Catch ex As Exception
            _ErrCode = WshNetErrs.ErrorWithCreate
        End Try
    End Sub

    Public Shared ReadOnly Property IsReady() As Boolean
        Get
            Return _IsReady
        End Get
    End Property
    Public Shared ReadOnly Property ErrCode() As WshNetErrs
        Get
            Return _ErrCode
        End Get
    End Property
    ''' <summary>
    ''' strName is passed to the COM object unchanged. bForce defaults to True, so the connection is
    ''' removed even when it is in use.
    ''' </summary>
    Public Shared Function RemoveMappedNetworkDrive(ByVal strName As String, Optional ByVal bForce As Boolean = True, Optional ByVal bUpdateProfile As Boolean = False) As WshNetErrs
        If IsReady Then
            Try
                ' Resetting before the call means a successful call returns NoError rather than
                ' the previous call's code.
                _ErrCode = WshNetErrs.NoError
                _mainobj.RemoveNetworkDrive(strName, bForce, bUpdateProfile)
                'netError like com exceptions, not convertable to error code
            Catch br As System.Runtime.InteropServices.COMException
                If br.ErrorCode = WshNetErrs.ErrorBadDeviceNameRem Then
                    'This network connection does not exist.
                    logerr("This network connection does not exist.")
                    _ErrCode = WshNetErrs.ErrorBadDeviceNameRem
                ElseIf br.ErrorCode = WshNetErrs.ErrorMultiConnect Then
                    'Multiple connects to a server or shared resource by the same user, 
                    'using more than one user name, are not allowed. Disconnect
                    'setting up all connections to the server or shared resource and try again
                    _ErrCode = WshNetErrs.ErrorMultiConnect
                    logerr("multiconnects")
                ElseIf br.ErrorCode = WshNetErrs.ErrorBadDeviceName Then
                    _ErrCode = WshNetErrs.ErrorBadDeviceName
                    logerr("bad device name")
                ElseIf br.ErrorCode = WshNetErrs.ErrorLocalDeviceInUse Then
                    _ErrCode = WshNetErrs.ErrorLocalDeviceInUse
                    logerr("The local device name is already in use.")
                Else
                    _ErrCode = WshNetErrs.ErrorUnknown
                    logerr("unhandled com error with mapping drive" & vbCrLf & br.ToString())
                End If
            Catch nf As System.IO.FileNotFoundException
                _ErrCode = WshNetErrs.ErrorWithNetworkName
                logerr("bad network name")
            Catch ex As System.Exception
                _ErrCode = WshNetErrs.ErrorWithMappingDrive
                logerr("unhandled error with mapping drive" & vbCrLf & ex.ToString())
            End Try
        End If
        ' When IsReady is False, no reset happens, so the stored ErrorWithCreate is returned.
        Return _ErrCode
    End Function
    Public Shared Function MapNetworkDrive(ByVal strLocalName As String, ByVal strRemoteName As String, Optional ByVal bUpdateProfile As Boolean = False, _
                                     Optional ByVal strUser As String = Nothing, Optional ByVal strPassword As String = Nothing) As WshNetErrs
        If IsReady Then
            Try
                ' A null or empty name leaves the function before the COM object is called and
                ' before _ErrCode is reset.
                If strLocalName Is Nothing OrElse strLocalName.Length() = 0 Then Exit Function
                If strRemoteName Is Nothing OrElse strRemoteName.Length() = 0 Then Exit Function
                ' Only the first character is kept as the drive letter, so "Z", "Z:" and
                ' "Z:\share" all become "Z:".
                strLocalName = strLocalName(0) & ":"
                _ErrCode = WshNetErrs.NoError
                ' strUser and strPassword may be Nothing, which passes no credentials through.
                _mainobj.MapNetworkDrive(strLocalName, strRemoteName, bUpdateProfile, strUser, strPassword)
            Catch br As System.Runtime.InteropServices.COMException
                If br.ErrorCode = WshNetErrs.ErrorBadLogon Then
                    'A specified logon session does not exist
                    logerr("A specified logon session does not exist")
                    _ErrCode = WshNetErrs.ErrorBadLogon
                ElseIf br.ErrorCode = WshNetErrs.ErrorMultiConnect Then
                    'Multiple connects to a server or shared resource by the same user, 
                    'using more than one user name, are not allowed. Disconnect
                    'setting up all connections to the server or shared resource and try again
                    _ErrCode = WshNetErrs.ErrorMultiConnect
                    logerr("multiconnects")
                ElseIf br.ErrorCode = WshNetErrs.ErrorBadDeviceName Then
                    _ErrCode = WshNetErrs.ErrorBadDeviceName
                    logerr("bad device name")
                ElseIf br.ErrorCode = WshNetErrs.ErrorLocalDeviceInUse Then
                    _ErrCode = WshNetErrs.ErrorLocalDeviceInUse
                    logerr("The local device name is already in use.")
                Else
                    _ErrCode = WshNetErrs.ErrorUnknown
                End If
            Catch nf As System.IO.FileNotFoundException
                _ErrCode = WshNetErrs.ErrorWithNetworkName
                logerr("bad network name")
            Catch ex As System.Exception
                _ErrCode = WshNetErrs.ErrorWithMappingDrive
                logerr("unhandled error with mapping drive" & vbCrLf & ex.ToString())
            End Try
        End If
        ' Returns the code set by this call, or ErrorWithCreate unchanged when the object was
        ' never created.
        Return _ErrCode
    End Function

End Class
