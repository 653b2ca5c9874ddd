' Sealed splash form that closes itself when its OK button is clicked.
Namespace appron
Public NotInheritable Class splashfrm

    Private Sub splashOKButton_Click(sender As Object, e As EventArgs) Handles splashOKButton.Click
        Me.Close()
    End Sub
End Class
End Namespace
