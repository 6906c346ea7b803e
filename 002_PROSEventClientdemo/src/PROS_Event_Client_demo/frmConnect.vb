Namespace PROS_Event_Client_demo
''' <summary>
''' Connect dialog: server address, port, user name and password of frmMain's client. It opens
''' with the client's current values; OK writes them back.
''' </summary>
Public Class frmConnect

    Private Sub frmConnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtServer.Text = frmMain.PROSClient.ServerIP
        txtPort.Text = frmMain.PROSClient.EventPort.ToString
        txtUser.Text = frmMain.PROSClient.Username
        txtPassword.Text = frmMain.PROSClient.UserPassword
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        frmMain.PROSClient.ServerIP = txtServer.Text
        ' A port outside 1..65534 leaves the client's port as it was.
        frmMain.PROSClient.EventPort = CInt(Val(txtPort.Text))
        frmMain.PROSClient.Username = txtUser.Text
        frmMain.PROSClient.UserPassword = txtPassword.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
End Namespace
