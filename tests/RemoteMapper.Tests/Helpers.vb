Imports System.IO
Imports System.Reflection
Imports RemoteMapper.UserInterface

''' <summary>
''' Test helper: each test starts on an empty simulated network (the mpr stand-in's table, in a
''' file of its own) with no saved mapping table. The windows a test opens are disposed after it.
''' </summary>
Public MustInherit Class NetTest
    Implements IDisposable

    Protected Shared ReadOnly NetTable As String = Path.Combine(Path.GetTempPath(), "remotemapper-tests-net.txt")
    Private ReadOnly _forms As New List(Of Form)

    Protected Sub New()
        Environment.SetEnvironmentVariable("REMOTEMAPPER_NET", NetTable)
        File.Delete(NetTable)
        File.Delete(filelist.FoundRemoteDrives)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In _forms
            f.Dispose()
        Next
    End Sub

    Protected Shared Sub Map(ByVal letter As String, ByVal share As String, Optional ByVal user As String = "")
        Assert.Equal(MapNetworkDrive.MapDriveError.ERR_NONE, MapNetworkDrive.MapDrive(letter, share, user, "", False))
    End Sub

    ''' <summary>The main window, shown as Sub Main shows it.</summary>
    Protected Function OpenWindow() As FrmSetUser
        Dim f As New FrmSetUser
        _forms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Every line of the tree, a computer's lines under it indented by two spaces.</summary>
    Protected Shared Function TreeText(ByVal f As FrmSetUser) As String
        Dim s As String = ""
        For Each n As TreeNode In f.tv1.Nodes
            s += n.Text + vbLf
            For Each c As TreeNode In n.Nodes
                s += "  " + c.Text + vbLf
            Next
        Next
        Return s
    End Function

    ''' <summary>The line of a computer that starts with the prefix.</summary>
    Protected Shared Function Line(ByVal f As FrmSetUser, ByVal comp As String, ByVal prefix As String) As TreeNode
        For Each n As TreeNode In f.tv1.Nodes
            For Each c As TreeNode In n.Nodes
                If n.Text = comp AndAlso c.Text.StartsWith(prefix) Then Return c
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>A mouse click on a line of the tree, as the tree raises it.</summary>
    Protected Shared Sub ClickLine(ByVal f As FrmSetUser, ByVal n As TreeNode)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, n.Bounds.X + 2, n.Bounds.Y + n.Bounds.Height \ 2, 0)
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.tv1, New Object() {e})
    End Sub

    Protected Shared Sub PressKey(ByVal f As FrmSetUser, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.tv1, New Object() {New KeyEventArgs(key)})
    End Sub

    ''' <summary>
    ''' While it lives, answers each modal dialog that opens (a message box or FrmUpdateUser) with
    ''' the next answer, and keeps the dialogs' captions.
    ''' </summary>
    Protected Class Dialogs
        Implements IDisposable
        Public ReadOnly Captions As New List(Of String)
        Private ReadOnly _answered As New List(Of Form)
        Private ReadOnly _timer As New Timer With {.Interval = 50}

        Public Sub New(ByVal ParamArray answers() As Action(Of Form))
            AddHandler _timer.Tick, Sub()
                                        For Each d As Form In Application.OpenForms
                                            If d.Modal AndAlso Not _answered.Contains(d) Then
                                                _answered.Add(d)
                                                Captions.Add(d.Text)
                                                answers(Math.Min(Captions.Count, answers.Length) - 1)(d)
                                                Exit Sub
                                            End If
                                        Next
                                    End Sub
            _timer.Start()
        End Sub

        Public Shared Function Answer(ByVal result As DialogResult) As Action(Of Form)
            Return Sub(d) d.DialogResult = result
        End Function

        ''' <summary>Fills FrmUpdateUser and presses OK.</summary>
        Public Shared Function UserPassword(ByVal user As String, ByVal password As String) As Action(Of Form)
            Return Sub(d)
                       Dim u As FrmUpdateUser = d
                       u.txtUser.Text = user
                       u.txtPassword.Text = password
                       u.cmdOK.PerformClick()
                   End Sub
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Dispose()
        End Sub
    End Class
End Class
