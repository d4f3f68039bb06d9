Imports System
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.Windows.Forms
Imports RemoteMapper.UserInterface

Public Class Impersonation

    ''' <summary>
    ''' Succeeds only with valid credentials. The token written to phToken belongs to the caller and
    ''' must be released with CloseHandle.
    ''' </summary>
    Public Declare Auto Function LogonUser Lib "advapi32.dll" (ByVal lpszUsername As String, _
        ByVal lpszDomain As String, ByVal lpszPassword As String, _
        ByVal dwLogonType As eLogonType, ByVal dwLogonProvider As eProvType, _
        ByRef phToken As IntPtr) As Boolean

    ''' <summary>
    ''' Returns the number of characters written, or 0 on failure. GetErrorMessage treats 0 as
    ''' failure.
    ''' </summary>
    Public Declare Function FormatMessage Lib "kernel32.dll" Alias "FormatMessage" _
        (ByVal dwFlags As Integer, ByRef lpSource As IntPtr, ByVal dwMessageId As _
        Integer, ByVal dwLanguageId As Integer, <MarshalAs(UnmanagedType.LPStr)> ByRef lpBuffer As String, ByVal _
        nSize As Integer, ByRef Arguments As IntPtr) As Integer

    Public Declare Auto Function CloseHandle Lib "kernel32.dll" (ByVal handle As IntPtr) As Boolean
    ''' <summary>
    ''' The duplicated token is a separate handle, so it needs its own CloseHandle as well as the
    ''' original token's.
    ''' </summary>
    Public Declare Auto Function DuplicateToken Lib "advapi32.dll" (ByVal ExistingTokenHandle _
        As IntPtr, ByVal SECURITY_IMPERSONATION_LEVEL As Integer, _
        ByRef DuplicateTokenHandle As IntPtr) As Boolean
    Declare Function GetLastError Lib "Kernel32.dll" Alias "GetLastError" () As Integer

    ''' <summary>
    ''' Passed as dwLogonProvider. DEFAULT (0) lets the system pick the provider.
    ''' </summary>
    Enum eProvType As Integer

        LOGON32_PROVIDER_DEFAULT = 0
        LOGON32_PROVIDER_WINNT35 = 1
        LOGON32_PROVIDER_WINNT40 = 2
        LOGON32_PROVIDER_WINNT50 = 3
    End Enum

    Enum eLogonType As Integer

        '    This logon type is intended for users who will be
        '    interactively using the computer, such as a user 
        '    being logged on  by a terminal server, remote shell,
        '    or similar process.
        '    This logon type has the additional expense of 
        '    caching logon information for disconnected operations;
        '    therefore, it is inappropriate for some client/server 
        '    applications,
        '    such as a mail server.

        LOGON32_LOGON_INTERACTIVE = 2

        '    This logon type is intended for high performance 
        '    servers to authenticate plaintext passwords.
        '    The LogonUser function does not cache credentials 
        '    for this logon type.

        LOGON32_LOGON_NETWORK = 3

        '    This logon type is intended for batch 
        '    servers, where processes may be executing on behalf of 
        '    a user without
        '    their direct intervention. This type is also for higher
        '    performance servers that process many pla
        '    The LogonUser function does not cache credentials 
        '    for this logon type.

        LOGON32_LOGON_BATCH = 4

        '    Indicates a service-type logon. The account provided 
        '    must have the service privilege enabled.

        LOGON32_LOGON_SERVIC = 5

        '    This logon type is for GINA DLLs that log on 
        '    users who will be interactively using the computer. 
        '    This logon type can generate a unique audit record 
        '    that shows when the workstation was unlocked.

        LOGON32_LOGON_UNLOCK = 7

        '    This logon type preserves the name and password 
        '    in the authentication package, which allows the server 
        '    to make connections to other network servers while 
        '    impersonating the client. A server can accept plaintext 
        '    credentials from a client, call LogonUser, verify that 
        '    the user can access the system across the network, and 
        '    still communicate with other servers.(NOTE: Windows NT:
        '    This value is not supported.)

        LOGON32_LOGON_NETWORK_CLEARTEXT = 8

        '    This logon type allows the caller to clone its cur
        '    rent token and specify new credentials for outbound 
        '    connections.
        '    The new logon session has the same local identifier
        '    but uses different credentials for other network 
        '    connections. (NOTE: Windows NT:This value is not s
        '    Windows 2000/XP: This logon type does not work with 
        '    the S4U protocol; therefore, you cannot use this logon 
        '    type with the INTERACTIVE security context policy.

        LOGON32_LOGON_NEW_CREDENTIAL = 9
    End Enum
    ''' <summary>
    ''' Turns a Win32 error code into the system text. It throws instead of returning an empty
    ''' string when the code has no message.
    ''' </summary>
    Public Shared Function GetErrorMessage(ByVal errorCode As Integer) As String

        Dim FORMAT_MESSAGE_ALLOCATE_BUFFER As Integer = &H100
        Dim FORMAT_MESSAGE_IGNORE_INSERTS As Integer = &H200
        Dim FORMAT_MESSAGE_FROM_SYSTEM As Integer = &H1000

        Dim messageLength As Integer = 255
        Dim lpMsgBuf As String

        ' The combined flags are &H100 Or &H200 Or &H1000 = &H1300. The system allocates the
        ' buffer, takes text from the system table and leaves insert markers unexpanded.
        Dim dwFlags As Integer = FORMAT_MESSAGE_ALLOCATE_BUFFER Or FORMAT_MESSAGE_FROM_SYSTEM Or _
            FORMAT_MESSAGE_IGNORE_INSERTS

        Dim ptrlpSource As IntPtr = IntPtr.Zero
        Dim ptrArguments As IntPtr = IntPtr.Zero

        ' Language id 0 lets the system choose the message language.
        Dim retVal As Integer = FormatMessage(dwFlags, ptrlpSource, errorCode, 0, lpMsgBuf, messageLength, ptrArguments)

        If 0 = retVal Then
            Throw New Exception("Failed to format message for error code " + errorCode.ToString() + ". ")
        End If

        Return lpMsgBuf

    End Function
    Public Shared Function ReportDriveStatus(ByVal drv As String) As String
        Dim fso As Scripting.FileSystemObject = CreateObject("Scripting.FileSystemObject")
        Dim strOut As String
        If fso.DriveExists(drv) Then
            strOut = "Drive " + UCase(drv) + " exists."
        Else
            strOut = "Drive " + UCase(drv) + " doesn't exist."
        End If
        Return strOut
    End Function

    ''' <summary>
    ''' Logs on a domain account, duplicates the token at impersonation level and runs FrmSetUser
    ''' under that identity. It reverts when the form closes. Every failure returns silently, and
    ''' exceptions are caught without being reported.
    ''' </summary>
    Public Shared Sub try2()
        Dim tokenHandle As New IntPtr(0)
        Dim dupeTokenHandle As New IntPtr(0)

        Try
            MessageBox.Show("trying impersonate")
            ' test task
            Dim domainName As String = "EXAMPLEDOM"
            Dim userName As String = ""
            Dim password As String = ""

            Dim frm1 As Form
            Dim impersonatedUser As WindowsImpersonationContext
            Dim newId As WindowsIdentity
            Dim strTest As String
            Dim returnValue As Boolean
            Dim bTest As String

            tokenHandle = IntPtr.Zero
            dupeTokenHandle = IntPtr.Zero

            '  You need admin in domain administrator rights
            returnValue = Impersonation.LogonUser(userName, domainName, password, eLogonType.LOGON32_LOGON_INTERACTIVE, eProvType.LOGON32_PROVIDER_DEFAULT, tokenHandle)

            ' Declare statements keep the last Win32 error, so GetLastWin32Error reads the
            ' LogonUser failure code here.
            If False = returnValue Then
                Dim retVal As Integer = Marshal.GetLastWin32Error()
                Exit Sub
            End If
            If returnValue Then
                bTest = "Yes"
            Else
                bTest = "No"
            End If
            strTest = "G:"

            ' This runs before Impersonate, under the caller's own logon.
            startcmd("/c precheck")

            ' In SECURITY_IMPERSONATION_LEVEL, 2 is SecurityImpersonation. That level is needed
            ' for a token a thread can impersonate with.
            Dim acctType As Integer = 2
            returnValue = Impersonation.DuplicateToken(tokenHandle, acctType, dupeTokenHandle)

            If False = returnValue Then
                ' Only the logon token exists at this point, because no duplicate was produced.
                Impersonation.CloseHandle(tokenHandle)
                Exit Sub
            End If

            newId = New WindowsIdentity(dupeTokenHandle)
            impersonatedUser = newId.Impersonate()

            ' This runs while the impersonation context is active.
            startcmd("/c precheck")
            frm1 = New RemoteMapper.UserInterface.FrmSetUser

            ' Application.Run blocks until the form closes, so the whole message loop runs under
            ' the impersonated identity. Undo comes only after that.
            Application.Run(frm1)

            impersonatedUser.Undo()

            ' Undo runs before the handles are closed, so the identity still holds its token while
            ' it is active.
            If Not (tokenHandle = IntPtr.Zero) Then
                Impersonation.CloseHandle(tokenHandle)
            End If

            If Not (dupeTokenHandle = IntPtr.Zero) Then
                Impersonation.CloseHandle(dupeTokenHandle)
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Starts cmd.exe with st as its argument string, in MyStartPath, and blocks until it exits.
    ''' Errors go to logerr and are not rethrown.
    ''' </summary>
    Public Shared Sub startcmd(ByVal st As String)
        Dim pronet As Process
        Dim psi As ProcessStartInfo
        Try
            psi = New ProcessStartInfo
            With psi
                .Arguments = st
                .WorkingDirectory = MyStartPath
                .WindowStyle = ProcessWindowStyle.Normal
                .FileName = "cmd.exe"
                .UseShellExecute = False
            End With
            pronet = New Process
            With pronet
                .StartInfo = psi
                .Start()
                .WaitForExit()
            End With
        Catch exc As Exception

            logerr(exc.ToString)
        End Try
    End Sub
End Class
