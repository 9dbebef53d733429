Imports System
Imports System.Data.SqlClient
Imports System.Data
Imports Microsoft.Win32

Public Class CompLevel
    Dim regkey As RegistryKey
    Dim Con1 As String 'Connection String of Registy
    Dim Con2 As String
    Dim dblevel As String

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'Simply Close the Windows
        Me.Close()
    End Sub

    ''' <summary>
    ''' btnUpgrade is also the form's CancelButton, so pressing Esc runs this update too, and Enter
    ''' triggers Close instead.
    ''' </summary>
    Private Sub btnUpgrade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpgrade.Click
        Dim con_Server As New SqlConnection
        Try  'Connection Opening
            If con_Server.State = ConnectionState.Closed Then
                ' The database name is spliced between the two registry halves, so ConString1 must
                ' end just where the database name goes.
                con_Server.ConnectionString = Con1 + "master" + Con2
                con_Server.Open()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Server.ShowDialog()
            Exit Sub
        End Try
        '-----------Update the Level---------
        Dim cmdcmt As New SqlCommand("EXEC sp_dbcmptlevel @dbname, @level", con_Server)
        cmdcmt.Parameters.AddWithValue("@dbname", Form1.txtDBName.Text)
        ' The level goes as the checked radio button's text, so each level button's Text must be a
        ' bare number.
        cmdcmt.Parameters.AddWithValue("@level", dblevel)
        Try  'Updating the Level
            cmdcmt.ExecuteNonQuery()
            MsgBox("Executed Successfully!", MsgBoxStyle.Information, "Success")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        con_Server.Close()
    End Sub

    Private Sub CompLevel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Creating the key first means OpenSubKey below finds a key even on first run. If the
        ' values are missing, Con1 and Con2 are Nothing and the connection fails into the server
        ' dialog.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\SampleVendor").Close()

        regkey = Registry.CurrentUser.OpenSubKey("Software\SampleVendor\", True)

        'Serversetting
        Con1 = regkey.GetValue("ConString1") 'reading Constring1 from the registry - sql server is running at different port no
        Con2 = regkey.GetValue("ConString2") 'reading Constring2 from the registry - sql server is running at different port no
        regkey.Close()
        Dim con_Server As New SqlConnection
        Try  'Connection Opening
            If con_Server.State = ConnectionState.Closed Then 'checking  whether the connection is closed, if it is closed, then open it
                con_Server.ConnectionString = Con1 + "master" + Con2
                con_Server.Open() 'opening the connection to the master database
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Server.ShowDialog()
        End Try
        con_Server.Close()
    End Sub

    Private Sub rdo2005_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdo2005.CheckedChanged
        rdo90.Checked = True
    End Sub

    Private Sub rdo2008_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdo2008.CheckedChanged
        rdo100.Checked = True
    End Sub

    Private Sub rdoLevel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdo60.CheckedChanged, rdo70.CheckedChanged, rdo80.CheckedChanged, rdo90.CheckedChanged, rdo100.CheckedChanged 'Checking the Checked Radio button Text
        ReadCheckedLevel(GroupBox1)
        Level.Text = dblevel
    End Sub
    Public Sub ReadCheckedLevel(ByVal root As Control)
        For Each ctl As Control In root.Controls
            ' Every child of root must be a RadioButton, or this conversion throws; GroupBox1
            ' holds only radio buttons.
            Dim obj As RadioButton = ctl
            ReadCheckedLevel(ctl)
            If obj.Checked = True Then 'Checking the Radio Button Seleted or Not
                Try
                    ' If more than one button were checked, the last one visited would win.
                    dblevel = obj.Text 'Setting obj.Text  to the dblevel
                Catch ex As Exception
                    MsgBox(obj.Name & vbCrLf & ex.Message)
                End Try
            End If
        Next
    End Sub
End Class
