' Guides a step-by-step emergency repair of the database named in Form1.txtDBName by running
' maintenance commands against the master database. Buttons that talk to the server each open
' their own connection, built from two registry fragments loaded when the form loads, and run one
' command. On success they enable the next button, so the intended order is: enable catalog
' updates, set the emergency status, rebuild the log, reset the status, then disable updates.
' Closing the form also tries to turn catalog updates off. Failures are shown in a message box,
' and button states stay as they were.
Imports System.Data.SqlClient
Imports Microsoft.Win32

Public Class AdvanceFrom

    Dim regkey As RegistryKey
    ''' <summary>
    ''' Text placed before and after the literal database name master to form every connection
    ''' string; both values are read from the registry at load.
    ''' </summary>
    Dim con1 As String
    Dim con2 As String
    ''' <summary>
    ''' Set only after updates are successfully disabled, and cleared at the start of each disable
    ''' attempt.
    ''' </summary>
    Dim catalogUpdatesDisabled As Boolean

    Private Sub RichTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox1.KeyPress
        ' Swallowing every keystroke stops the instructions box from being edited by typing.
        e.Handled = True
    End Sub

    Private Sub btnEmergency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmergency.Click

        Dim conn As New SqlConnection
        Try
            ' A newly created connection is always closed, so this branch opens it on every click.
            If conn.State = ConnectionState.Closed Then
                conn.ConnectionString = con1 & "master" & con2
                conn.Open()
            End If
            ' 32768 is the status value that the message below reports as EMERGENCY; the name is
            ' bound as a parameter rather than spliced into the SQL text.
            Dim cmdStr = "update sysdatabases set status = 32768 where name= @name"
            Dim cmd As New SqlCommand(cmdStr, conn)
            cmd.Parameters.AddWithValue("@name", Form1.txtDBName.Text)
            cmd.ExecuteNonQuery()
            MsgBox(Form1.txtDBName.Text & " successfully set to EMERGENCY. Now Next restart SQL Server Service and proceed to Step 13.")
            ' Emergency is set only once, and only after it succeeds can the log be rebuilt.
            btnEmergency.Enabled = False
            btnRebuildLogFile.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Runs after both success and a caught failure; closing a connection that never opened
        ' does nothing.
        conn.Close()
    End Sub

    Private Sub AdvanceFrom_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim conn As New SqlConnection
        Try
            If conn.State = ConnectionState.Closed Then
                conn.ConnectionString = con1 & "master" & con2
                conn.Open()
            End If
            ' Runs whenever the form closes, whatever step was reached, so updates are switched
            ' off even if the disable button was never used; an error is shown but does not cancel
            ' the close.
            Dim cmdStr = "sp_configure 'allow updates',0 " & vbCrLf & "Reconfigure with override"
            Dim cmd As New SqlCommand(cmdStr, conn)
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        conn.Close()
    End Sub

    Private Sub AdvanceFrom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        catalogUpdatesDisabled = False
        ' Creating and immediately closing the key ensures it exists, so OpenSubKey below finds it
        ' on a first run.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\SampleVendor").Close()
        regkey = Registry.CurrentUser.OpenSubKey("Software\SampleVendor\", True)
        ' A missing value comes back as Nothing, which the & in each handler treats as empty text.
        con1 = regkey.GetValue("ConString1")
        con2 = regkey.GetValue("ConString2")
        regkey.Close()
    End Sub

    Private Sub btnCreateDbRecover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateDbRecover.Click
        MsgBox("14. Now create a destination recovery database, called dbrecover and try to push data from the corrupt database to the new dbrecover database using DTS.")
    End Sub

    Private Sub btnRebuildLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRebuildLogFile.Click
        Dim conn As New SqlConnection
        Try
            If conn.State = ConnectionState.Closed Then
                conn.ConnectionString = con1 & "master" & con2
                conn.Open()
            End If
            ' Doubling single quotes keeps the name inside both quoted literals; for example
            ' O'Brien becomes O''Brien, and the log path becomes c:\O''Brien_Log.ldf.
            Dim safeName = Form1.txtDBName.Text.Replace("'", "''")
            Dim cmdstr = "DBCC rebuild_log ('" & safeName & "', 'c:\" & safeName & "_Log.ldf')"
            Dim cmd As New SqlCommand(cmdstr, conn)
            cmd.ExecuteNonQuery()
            MsgBox("Logfile Created successfully. Proceed to Step 15.")
            btnRebuildLogFile.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        conn.Close()
    End Sub

    Private Sub btnFinalize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinalize.Click
        Dim conn As New SqlConnection
        Try
            If conn.State = ConnectionState.Closed Then
                conn.ConnectionString = con1 & "master" & con2
                conn.Open()
            End If
            ' Status 0 is the value the message reports as normal, replacing the emergency status
            ' set earlier.
            Dim cmdStr = "update sysdatabases set status = 0 where name= @name"
            Dim cmd As New SqlCommand(cmdStr, conn)
            cmd.Parameters.AddWithValue("@name", Form1.txtDBName.Text)
            cmd.ExecuteNonQuery()
            MsgBox("15. Database has been set to normal. Now You have done all, just close this screen and click recover on the Main Form.", MsgBoxStyle.Information, "Finalize")
            btnRebuildLogFile.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        conn.Close()
    End Sub

    Private Sub btnEnSysUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnSysUpdates.Click
        Dim conn As New SqlConnection
        Try
            If conn.State = ConnectionState.Closed Then
                conn.ConnectionString = con1 & "master" & con2
                conn.Open()
            End If
            ' sp_configure and the override reconfigure run in one batch, separated by a line
            ' break, so the setting takes effect in a single call.
            Dim cmdStr = "sp_configure 'allow updates',1 " & vbCrLf & " Reconfigure with override"
            Dim cmd As New SqlCommand(cmdStr, conn)
            cmd.ExecuteNonQuery()
            MsgBox("system catalogs updates enabled.")
            btnEmergency.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        conn.Close()
    End Sub

    Private Sub btnDsSysUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDsSysUpdates.Click
        ' Clearing the flag first means a failed disable leaves it False.
        If catalogUpdatesDisabled = True Then
            catalogUpdatesDisabled = False
        End If
        Dim conn As New SqlConnection
        Try
            If conn.State = ConnectionState.Closed Then
                conn.ConnectionString = con1 & "master" & con2
                conn.Open()
            End If
            Dim cmdStr = "sp_configure 'allow updates',0 " & vbCrLf & "Reconfigure with override"
            Dim cmd As New SqlCommand(cmdStr, conn)
            cmd.ExecuteNonQuery()
            MsgBox("system catalogs updates disabled.")
            btnRebuildLogFile.Enabled = False
            catalogUpdatesDisabled = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        conn.Close()
    End Sub
End Class
