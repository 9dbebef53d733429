Imports Microsoft.Win32

''' <summary>
''' Saves the connection as two halves around the database name, so that
''' ConString1 &amp; "master" &amp; ConString2 connects to master.
''' </summary>
Public Class Server

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\SampleVendor").Close()
        ' The same path as CompLevel and AdvanceFrom open, so that they see the new values at once.
        Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\SampleVendor\", True)
        regkey.SetValue("ConString1", "Data Source=" & txtServer.Text & ";Initial Catalog=")
        regkey.SetValue("ConString2", ";User ID=" & txtUser.Text & ";Password=" & txtPassword.Text)
        regkey.Close()
        MsgBox("Server settings saved.")
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
