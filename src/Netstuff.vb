' Looks up the UNC path a drive letter is redirected to through WNetGetConnectionA, and keeps the
' letter, path and result code together in NetDrive. SetUncDrive fills a NetDrive, whose HasError
' and NotRedirect properties read the stored code. GetErrorMess turns that code into text.
Imports Scripting
Public Module Netstuff

    ''' <summary>
    ''' Result codes of WNetGetConnection. The declare returns this type directly, so codes without
    ''' a name here can still appear.
    ''' </summary>
    Enum UNCErrCodes As Integer
        NO_ERROR = 0
        ERROR_BAD_DEVICE = 1200
        ERROR_NOT_CONNECTED = 2250
        ERROR_MORE_DATA = 234
        ERROR_CONNECTION_UNAVAIL = 1201
        ERROR_NO_NETWORK = 1222
        ERROR_EXTENDED_ERROR = 1208
        ERROR_NO_NET_OR_BAD_PATH = 1203

    End Enum

    Public Function GetErrorMess(ByVal nErrCode As UNCErrCodes) As String
        Select Case nErrCode
            Case UNCErrCodes.NO_ERROR
                Return "No error"
            Case UNCErrCodes.ERROR_BAD_DEVICE
                Return "The input string is invalid."
            Case UNCErrCodes.ERROR_NOT_CONNECTED
                Return "The device specified is not a redirected device."
            Case UNCErrCodes.ERROR_MORE_DATA
                Return "UNC name buffer is too small."
            Case UNCErrCodes.ERROR_CONNECTION_UNAVAIL
                Return "The device is not currently connected, but it is a persistent connection."
            Case UNCErrCodes.ERROR_NO_NETWORK
                Return "The network is unavailable."
            Case UNCErrCodes.ERROR_EXTENDED_ERROR
                Return "A network-specific error occurred. To obtain a description of the error, call the WNetGetLastError function."
            Case UNCErrCodes.ERROR_NO_NET_OR_BAD_PATH
                Return "None of the providers recognize the local name as having a connection. However, the network is not available for at least one provider to whom the connection may belong."
            Case Else
                ' Unlisted codes show their number, e.g. "Undefined error 1219".
                Return "Undefined error " + CInt(nErrCode).ToString
        End Select
    End Function
    Public Structure NetDrive
        Public DriveLetter As String
        Public UncPath As String
        Public Errcode As UNCErrCodes
        Public Checked As Boolean
        Public ReadOnly Property HasError() As Boolean
            Get
                Return Errcode <> UNCErrCodes.NO_ERROR
            End Get
        End Property
        Public ReadOnly Property NotRedirect() As Boolean
            Get
                ' Code 2250 means the letter is not a network redirection, so a local drive
                ' reports NotRedirect and HasError at the same time.
                Return Errcode = UNCErrCodes.ERROR_NOT_CONNECTED
            End Get
        End Property
        Public Sub SetUncDrive(ByVal nDriveLetter As String)
            Dim tUncPath As New System.Text.StringBuilder(MAX_PATH)
            DriveLetter = nDriveLetter
            ' Only the first character is used, so "G", "G:" and "G:\" all query "G:". The
            ' MAX_PATH constant passed ByRef goes as a temporary copy, so it states the
            ' 260-character buffer size without changing the constant. A path longer than the
            ' buffer returns ERROR_MORE_DATA.
            Errcode = WNetGetConnection(Left(nDriveLetter, 1) + ":", tUncPath, MAX_PATH)
            UncPath = tUncPath.ToString
        End Sub
    End Structure
    Public Const MAX_PATH As Integer = 260
    Public Const INVALID_HANDLE_VALUE As Integer = -1
    Private Declare Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionA" (ByVal lpLocalName As String, _
        ByVal lpRemoteName As System.Text.StringBuilder, ByRef lpnLength As Integer) As UNCErrCodes


End Module
