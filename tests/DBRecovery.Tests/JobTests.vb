''' <summary>
''' One test a job of shared/JOBS.md, then the rules they rest on: the program's own forms, driven
''' through their default instances, against the SQL Server stand-in on a loopback port of its own.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own server state with
    ''' master, sales and other. Stub is declared before Address because VB runs field initializers
    ''' in order, and Address needs it.
    ''' </summary>
    Private ReadOnly Stub As New SqlServer.SqlServerStub("sales", "other")
    ''' <summary>
    ''' Port 0 lets the OS pick a free loopback port, which the server reads back; "host,port" is
    ''' the form SqlClient takes for a data source.
    ''' </summary>
    Private ReadOnly Address As String = "127.0.0.1," & New SqlServer.TdsServer(Stub, 0).Port

    Public Sub New()
        ' The registry key is per-user state shared by all tests, so each test first points it
        ' back at its own server.
        SaveSettings(Address)
    End Sub

    ' Saves the connection through the Server dialog, as a user does.
    Private Shared Sub SaveSettings(ByVal server As String)
        ' Show rather than ShowDialog, so the click runs inside this action; the save's MsgBox is
        ' read and closed by Ui's timer, and the form closes itself.
        Ui.Run(Sub()
                   Forms.Server.Show()
                   Forms.Server.txtServer.Text = server
                   Forms.Server.btnSave.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub ServerDialog_OpensWhenMasterIsUnreachable_AndItsSettingsConnect()
        ' Nothing listens on port 1 of the loopback address, so the first connection to master
        ' fails.
        SaveSettings("127.0.0.1,1")
        Dim dialogs As New List(Of Form)
        ' The action opens the form twice: the first open meets the unreachable server, and the
        ' second runs after the dialog has saved good settings.
        Dim texts = Ui.Run(Sub()
                               Forms.CompLevel.Show()
                               Forms.CompLevel.Close()
                               Forms.CompLevel.Show()
                               Forms.CompLevel.Close()
                           End Sub,
                           Sub(dialog)
                               dialogs.Add(dialog)
                               Forms.Server.txtServer.Text = Address
                               Forms.Server.txtUser.Text = "sa"
                               ' Posted rather than called, so the tick handler returns first and
                               ' the click, with its MsgBox, runs from the dialog's own message
                               ' loop.
                               dialog.BeginInvoke(New MethodInvoker(AddressOf Forms.Server.btnSave.PerformClick))
                           End Sub)
        ' Exactly one modal dialog reached onDialog, and it was the program's Server form.
        Assert.IsType(Of DB_Recovery.Server)(Assert.Single(dialogs))
        ' The connection error, then the dialog's save; the second open connects and says nothing.
        Assert.Equal(2, texts.Count)
        Assert.Equal("Server settings saved.", texts(1))
        Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\SampleVendor\")
        ' Joins the two halves around "master" the same way the program does, then parses the
        ' result to check each part.
        Dim saved As New SqlClient.SqlConnectionStringBuilder(key.GetValue("ConString1") & "master" & key.GetValue("ConString2"))
        Assert.Equal({Address, "master", "sa"}, {saved.DataSource, saved.InitialCatalog, saved.UserID})
    End Sub

    <Fact>
    Public Sub CompatibilityLevel_UpgradeSendsTheCheckedLevel()
        ' Starting from 80 makes the first upgrade, to the form's default of 90, visible in the
        ' stub.
        Stub.Databases("sales").Level = 80
        Dim shown As New List(Of String)
        Dim levels As New List(Of Integer)
        Dim texts = Ui.Run(Sub()
                               Forms.Form1.txtDBName.Text = "sales"
                               Forms.CompLevel.Show()
                               ' Nothing reads and sends the level the form shows before any
                               ' button is touched; then 2008 should give 100 and 65 should give
                               ' 65.
                               For Each button As RadioButton In {Nothing, Forms.CompLevel.rdo2008, Forms.CompLevel.rdo65}
                                   If button IsNot Nothing Then button.Checked = True
                                   shown.Add(Forms.CompLevel.Level.Text)
                                   Forms.CompLevel.btnUpgrade.PerformClick()
                                   ' The click runs synchronously on this thread, so the stub
                                   ' already holds the new level.
                                   levels.Add(Stub.Databases("sales").Level)
                               Next
                               Forms.CompLevel.Close()
                           End Sub)
        Assert.Equal({"90", "100", "65"}, shown)
        Assert.Equal({90, 100, 65}, levels)
        ' Each of the three upgrades showed exactly one message, the success one.
        Assert.Equal(Enumerable.Repeat("Executed Successfully!", 3), texts)
    End Sub

    <Fact>
    Public Sub Instructions_ShowReadOnly_AndStep13GivesItsAdvice()
        Dim text As String = Nothing
        Dim key As New KeyPressEventArgs("x"c)
        Dim texts = Ui.Run(Sub()
                               Forms.AdvanceFrom.Show()
                               text = Forms.AdvanceFrom.RichTextBox1.Text
                               ' OnKeyPress is protected, so reflection raises the key event as
                               ' typing would; Handled being true afterwards shows the box
                               ' swallows the key.
                               GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Forms.AdvanceFrom.RichTextBox1, {key})
                               Forms.AdvanceFrom.btnCreateDbRecover.PerformClick()
                               Forms.AdvanceFrom.Close()
                           End Sub)
        Assert.Contains("15. Finalize", text)
        Assert.True(key.Handled)
        ' The step 14 button shows one message and touches nothing the test checks.
        Assert.StartsWith("14. Now create a destination recovery database, called dbrecover", Assert.Single(texts))
    End Sub

    <Fact>
    Public Sub CatalogUpdates_EnableUnlocksEmergency_DisableAndClosingTurnThemOff()
        Dim inForce As New List(Of Integer)
        Dim emergencyUnlocked As Boolean
        Dim texts = Ui.Run(Sub()
                               Forms.AdvanceFrom.Show()
                               Forms.AdvanceFrom.btnEnSysUpdates.PerformClick()
                               ' Read straight after enabling, before disable could lock it again.
                               emergencyUnlocked = Forms.AdvanceFrom.btnEmergency.Enabled
                               inForce.Add(Stub.AllowUpdates)
                               Forms.AdvanceFrom.btnDsSysUpdates.PerformClick()
                               inForce.Add(Stub.AllowUpdates)
                               Forms.AdvanceFrom.btnEnSysUpdates.PerformClick()
                               inForce.Add(Stub.AllowUpdates)
                               Forms.AdvanceFrom.Close()
                           End Sub)
        Assert.True(emergencyUnlocked)
        Assert.Equal({1, 0, 1}, inForce)
        ' Closing the form brought the setting in force back to 0 without a fourth message, since
        ' texts holds only three.
        Assert.Equal(0, Stub.AllowUpdates)
        Assert.Equal({"system catalogs updates enabled.", "system catalogs updates disabled.", "system catalogs updates enabled."}, texts)
    End Sub

    <Fact>
    Public Sub EmergencyRebuildLogAndFinalize_RunInOrder()
        Dim emergencyStatus As Integer
        Dim rebuildUnlocked As Boolean
        Dim texts = Ui.Run(Sub()
                               Forms.Form1.txtDBName.Text = "sales"
                               Forms.AdvanceFrom.Show()
                               Forms.AdvanceFrom.btnEnSysUpdates.PerformClick()
                               ' Emergency needs updates in force; its status 32768 is what the
                               ' stub's DBCC REBUILD_LOG requires.
                               Forms.AdvanceFrom.btnEmergency.PerformClick()
                               emergencyStatus = Stub.Databases("sales").Status
                               rebuildUnlocked = Forms.AdvanceFrom.btnRebuildLogFile.Enabled
                               Forms.AdvanceFrom.btnRebuildLogFile.PerformClick()
                               Forms.AdvanceFrom.btnFinalize.PerformClick()
                               Forms.AdvanceFrom.Close()
                           End Sub)
        ' texts(0) is the enable message, so the emergency, rebuild and finalize messages follow
        ' at indices 1 to 3.
        Assert.Equal(32768, emergencyStatus)
        Assert.True(rebuildUnlocked)
        Assert.Equal("c:\sales_Log.ldf", Stub.Databases("sales").LogFile)
        Assert.Equal(0, Stub.Databases("sales").Status)
        Assert.Equal("sales successfully set to EMERGENCY. Now Next restart SQL Server Service and proceed to Step 13.", texts(1))
        Assert.Equal("Logfile Created successfully. Proceed to Step 15.", texts(2))
        Assert.StartsWith("15. Database has been set to normal.", texts(3))
    End Sub

    <Fact>
    Public Sub StepsOutOfOrder_ShowTheServersError_AndLeaveTheNextStepLocked()
        ' Status 5 is an arbitrary mark that would show any update that got through.
        Stub.Databases("sales").Status = 5
        Dim locked As New List(Of Boolean)
        Dim texts = Ui.Run(Sub()
                               Forms.Form1.txtDBName.Text = "sales"
                               Forms.AdvanceFrom.Show()
                               locked.Add(Not Forms.AdvanceFrom.btnEmergency.Enabled)
                               ' Finalize before updates are enabled is refused by the server,
                               ' giving texts(0).
                               Forms.AdvanceFrom.btnFinalize.PerformClick()
                               ' Enable and disable give texts(1) and texts(2), so the emergency
                               ' click after disabling meets the refusal at texts(3).
                               Forms.AdvanceFrom.btnEnSysUpdates.PerformClick()
                               Forms.AdvanceFrom.btnDsSysUpdates.PerformClick()
                               Forms.AdvanceFrom.btnEmergency.PerformClick()
                               locked.Add(Not Forms.AdvanceFrom.btnRebuildLogFile.Enabled)
                               Forms.AdvanceFrom.Close()
                           End Sub)
        Assert.Equal({True, True}, locked)
        Assert.Equal(5, Stub.Databases("sales").Status)
        Assert.StartsWith("Ad hoc updates to system catalogs are not allowed.", texts(0))
        Assert.StartsWith("Ad hoc updates to system catalogs are not allowed.", texts(3))
    End Sub

    <Fact>
    Public Sub UnknownOrEmptyDatabase_ShowsTheServersError()
        ' An empty name reaches the server as '' and is refused by its lookup, giving texts(0).
        Dim texts = Ui.Run(Sub()
                               Forms.Form1.txtDBName.Text = ""
                               Forms.CompLevel.Show()
                               Forms.CompLevel.btnUpgrade.PerformClick()
                               Forms.CompLevel.Close()
                               Forms.Form1.txtDBName.Text = "nosuch"
                               Forms.AdvanceFrom.Show()
                               ' With the stub, an update naming an unknown database changes no
                               ' rows instead of failing, so the "does not exist" text at index 3
                               ' can only come from the stub's lookup, which its DBCC and
                               ' compatibility-level statements call.
                               Forms.AdvanceFrom.btnEnSysUpdates.PerformClick()
                               Forms.AdvanceFrom.btnEmergency.PerformClick()
                               Forms.AdvanceFrom.btnRebuildLogFile.PerformClick()
                               Forms.AdvanceFrom.Close()
                           End Sub)
        Assert.StartsWith("Database '' does not exist.", texts(0))
        Assert.StartsWith("Database 'nosuch' does not exist.", texts(3))
        Assert.Equal(4, texts.Count)
    End Sub
End Class
