' SQL Server stand-in, not SQL Server: an in-memory sysdatabases and the 'allow updates' setting,
' changed only by the few statements that DBRecovery's forms send. TdsServer serves it over TDS.
' Start: SqlServer.exe [port] [database ...]
Public Class SysDatabase
    Public Status As Integer
    ''' <summary>
    ''' Every database, master included, starts at level 90 here, whatever it really had; a real
    ''' server reports each database's actual compatibility level.
    ''' </summary>
    Public Level As Integer = 90
    Public LogFile As String
End Class

Public Class SqlServerStub
    Public ReadOnly Databases As New Dictionary(Of String, SysDatabase)(StringComparer.OrdinalIgnoreCase)
    Public ConfiguredAllowUpdates As Integer
    ' The value in force: RECONFIGURE copies the configured one here.
    Public AllowUpdates As Integer

    ''' <summary>
    ''' Only these five statement shapes are recognised, and a batch with any other text fails whole
    ''' before any of it runs, whereas real SQL Server parses and runs general T-SQL.
    ''' </summary>
    Private Shared ReadOnly Statement As New Regex("\G\s*(?:" &
        "(?<cfg>(?:exec\s+)?sp_configure\s+'allow updates'\s*,\s*(?<value>[01]))" &
        "|(?<reconfigure>reconfigure(?:\s+with\s+override)?)" &
        "|(?<update>update\s+sysdatabases\s+set\s+status\s*=\s*(?<status>\d+)\s+where\s+name\s*=\s*(?<name>@\w+))" &
        "|(?<dbcc>dbcc\s+rebuild_log\s*\(\s*'(?<db>(?:[^']|'')*)'\s*,\s*'(?<log>(?:[^']|'')*)'\s*\))" &
        "|(?<cmptlevel>exec\s+sp_dbcmptlevel\s+(?<dbname>@\w+)\s*,\s*(?<level>@\w+))" &
        ")\s*;?", RegexOptions.IgnoreCase)

    Public Sub New(ByVal ParamArray names() As String)
        For Each name In {"master"}.Concat(names)
            Databases(name) = New SysDatabase
        Next
    End Sub

    Public Shared Sub Main(ByVal args() As String)
        Dim stub As New SqlServerStub(args.Skip(1).ToArray())
        Dim server As New TdsServer(stub, If(args.Length > 0, CInt(args(0)), 1433))
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & server.Port & ", databases: " & String.Join(", ", stub.Databases.Keys))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Runs one batch whole or not at all and returns the rows it changed; a refusal throws with
    ''' the message the client shows.
    ''' </summary>
    Public Function Execute(ByVal sql As String, ByVal params As Dictionary(Of String, String)) As Integer
        Console.WriteLine("> " & sql)
        Dim parts As New List(Of Match)
        Dim pos = 0
        Do While pos < sql.TrimEnd().Length
            Dim m = Statement.Match(sql, pos)
            If Not m.Success Then Throw New Exception("The SQL Server stand-in does not serve: " & sql.Substring(pos).Trim())
            parts.Add(m)
            pos = m.Index + m.Length
        Loop
        Dim rows = 0
        SyncLock Me
            For Each m In parts
                rows += Run(m, params)
            Next
        End SyncLock
        Return rows
    End Function

    Private Function Run(ByVal m As Match, ByVal params As Dictionary(Of String, String)) As Integer
        If m.Groups("cfg").Success Then
            ConfiguredAllowUpdates = CInt(m.Groups("value").Value)
            Console.WriteLine("allow updates: configured " & ConfiguredAllowUpdates)
        ElseIf m.Groups("reconfigure").Success Then
            Console.WriteLine("allow updates: in force " & AllowUpdates & " -> " & ConfiguredAllowUpdates)
            AllowUpdates = ConfiguredAllowUpdates
        ElseIf m.Groups("update").Success Then
            If AllowUpdates = 0 Then Throw New Exception("Ad hoc updates to system catalogs are not allowed.")
            Dim name = Param(params, m.Groups("name").Value)
            Dim db As SysDatabase = Nothing
            ' Changes only a database given on the command line or to the constructor, besides
            ' master.
            If Not Databases.TryGetValue(name, db) Then Return 0
            Console.WriteLine(name & ": status " & db.Status & " -> " & m.Groups("status").Value)
            db.Status = CInt(m.Groups("status").Value)
            Return 1
        ElseIf m.Groups("dbcc").Success Then
            Dim name = m.Groups("db").Value.Replace("''", "'")
            Dim db = Find(name)
            If db.Status <> 32768 Then Throw New Exception("Database '" & name & "' must be in emergency mode (status 32768) to rebuild its log.")
            db.LogFile = m.Groups("log").Value.Replace("''", "'")
            Console.WriteLine(name & ": log file " & db.LogFile)
        Else
            Dim name = Param(params, m.Groups("dbname").Value)
            Dim level = Param(params, m.Groups("level").Value)
            Dim db = Find(name)
            If Array.IndexOf({"60", "65", "70", "80", "90", "100"}, level) < 0 Then Throw New Exception("Valid values of database compatibility level are 60, 65, 70, 80, 90 or 100, not '" & level & "'.")
            Console.WriteLine(name & ": compatibility level " & db.Level & " -> " & level)
            db.Level = CInt(level)
        End If
        Return 0
    End Function

    Private Function Find(ByVal name As String) As SysDatabase
        Dim db As SysDatabase = Nothing
        If Not Databases.TryGetValue(name, db) Then Throw New Exception("Database '" & name & "' does not exist.")
        Return db
    End Function

    Private Shared Function Param(ByVal params As Dictionary(Of String, String), ByVal name As String) As String
        If params Is Nothing OrElse Not params.ContainsKey(name) Then Throw New Exception("The statement expects parameter '" & name & "', which was not supplied.")
        Return If(params(name), "")
    End Function
End Class
