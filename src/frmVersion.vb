' Form whose quit button closes it; it holds no other logic.
Option Strict On
Public Class frmVersion

    Private Sub cmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuit.Click
        Me.Close()
    End Sub
End Class
