''' <summary>
''' Dialog that copies the typed username and password into parentDLL or sets its Canceled flag,
''' then closes; parentDLL must be assigned before either button is clicked.
''' </summary>
Public Class LogIn

    Public parentDLL As GMADLL

    Private Sub btnLogIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogIn.Click

        parentDLL.Username = txtUsername.Text
        parentDLL.Password = txtPassword.Text
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        parentDLL.Canceled = True
        Me.Close()

    End Sub

End Class
