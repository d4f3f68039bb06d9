Namespace UserInterface
''' <summary>
''' Sets the user and password of one computer of the table. OK stores them on the MapComp, which
''' makes the table dirty; Cancel changes nothing.
''' </summary>
Public Class FrmUpdateUser
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private _Comp As startup.MapComp

    Public Sub SetComp(ByVal mc As startup.MapComp)
        _Comp = mc
        Me.lblComp.Text = mc.CompName
        Me.txtUser.Text = mc.User
        Me.txtPassword.Text = mc.GetDATAPW
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        _Comp.SetUser(Me.txtUser.Text, Me.txtPassword.Text)
    End Sub
End Class
End Namespace
