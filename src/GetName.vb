Imports System
Imports System.Security.Cryptography
''' <summary>
''' Modal dialog opened by AddScore to get a player name for a guest score. It returns its result
''' through the parent's public fields rather than a dialog result: entering a name sets _RetName,
''' the "don't add" button sets Canceled, and a successful login closes it with neither field
''' changed.
''' </summary>
Public Class GetName

    ''' <summary>
    ''' Must be set before ShowDialog, since every handler uses it.
    ''' </summary>
    Public parentDLL As GMADLL
    Public score As Double

    Private Sub btnLogIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogIn.Click

        ' The 1 or 0 from ShowLogIn converts to True or False; after a failed or cancelled login
        ' the dialog stays open.
        If parentDLL.ShowLogIn Then
            Me.Close()
        End If

    End Sub

    Private Sub btnDontAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDontAdd.Click

        parentDLL.Canceled = True
        Me.Close()

    End Sub

    Private Sub returnName()

        parentDLL._RetName = txtName.Text
        parentDLL.Canceled = False
        Me.Close()

    End Sub

    Private Sub btnAddHighscore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddHighscore.Click

        If txtName.Text <> "" Then

            returnName()

        Else

            MsgBox("You must enter your name.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Add Highscore Error")

        End If

    End Sub

    Private Sub txtName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyDown

        ' Pressing Enter in the name box does the same as the add button.
        If e.KeyCode = Keys.Enter Then

            If txtName.Text <> "" Then

                returnName()

            Else

                MsgBox("You must enter your name.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Add Highscore Error")

            End If

        End If

    End Sub

End Class
