''' <summary>
''' Opens one of two other forms from the main window's buttons and waits, modally, until that form
''' is closed.
''' </summary>
Public Class Form1

    Private Sub btnCompLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompLevel.Click
        CompLevel.ShowDialog()
    End Sub

    Private Sub btnAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvance.Click
        AdvanceFrom.ShowDialog()
    End Sub
End Class
