' Form that shows a Japanese please-wait message, written into its label on load.
Namespace appron
Public Class WaitingMsgfrm

    Private Sub WaitingMsgfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = "しばらくお待ちください ・・・"

    End Sub

End Class
End Namespace
