<TestFixture()>
Public Class BelvoTroTests

    ''' <summary>BelvoTro run in this process, as the service host runs it.</summary>
    Private Class InProcess
        Inherits Global.BelvoTro.BelvoTro

        Public Sub Start()
            ' The tests read ReadResult.ref as soon as this returns, so they rely on the first
            ' refresh finishing inside OnStart.
            OnStart(Nothing)
        End Sub

        Public Sub Pause()
            OnPause()
        End Sub

        Public Sub [Resume]()
            OnContinue()
        End Sub

        Public ReadOnly Property Timer As Timers.Timer
            Get
                ' The timer is private to BelvoTro, so it is looked up by the field name together
                ' with the declaring base type. Renaming mobjTimer breaks every test that reads
                ' Timer.
                Return CType(Field(Me, "mobjTimer", GetType(Global.BelvoTro.BelvoTro)), Timers.Timer)
            End Get
        End Property

        ''' <summary>Stops the watcher and timer, so that it does nothing in later tests.</summary>
        Public Sub Halt()
            ' Without this, a later test's WriteSetting would raise the watcher of this instance,
            ' and its refresh could overwrite that test's ReadResult.ref.
            CType(Field(Me, "mobjWatcher", GetType(Global.BelvoTro.BelvoTro)), FileSystemWatcher).EnableRaisingEvents = False
            Timer.Dispose()
        End Sub
    End Class

    <SetUp()>
    Public Sub Clean()
        ' A test that failed midway may leave a service host running. Stopping it first keeps that
        ' host from writing results into the next test.
        StopService()
        File.Delete(Path.Combine(Folder, "ReadResult.ref"))
    End Sub

    <Test()>
    Public Sub ServiceStartRegistersAndStopClearsTheIP()
        WriteSetting(Suite.Current, "PC01")
        Service().Start()
        ' IPAddress is the last key the service writes.
        Assert.IsTrue(WaitFor(Function() ReadKey("ReadResult.ref", "IPAddress") <> ""), "no ReadResult.ref")
        Assert.AreEqual("IP位址更新成功！", ReadKey("ReadResult.ref", "Msg"))
        Assert.AreEqual("0", ReadKey("ReadResult.ref", "Error"))
        Assert.AreEqual("127.0.0.1", ReadKey("ReadResult.ref", "IPAddress"))
        Assert.AreNotEqual("01/01/1900", ReadKey("ReadResult.ref", "UpdateTime"))

        ' Stop returns only after the host has ended, so the ClearIP result and the removed lock
        ' file can be checked at once, without polling.
        Service().Stop()
        Assert.AreEqual("清除IP位址更新成功！", ReadKey("ReadResult.ref", "Msg"))
        Assert.AreEqual("", ReadKey("ReadResult.ref", "IPAddress"))
        Assert.IsFalse(File.Exists(Path.Combine(Folder, "BelvoTro.lock")))
    End Sub

    <Test()>
    Public Sub StartWithAnIntervalThatIsNoNumberFails()
        ' An interval that is not a number makes the start fail. The host then ends before any
        ' refresh, which is why no result file may exist.
        WriteSetting(Suite.Current, "PC01", "abc")
        Service().Start()
        ' Start returns once the host has written its lock file or has ended, so the final Stopped
        ' state still has to be polled.
        Assert.IsTrue(WaitFor(Function() Service().Status.ToString() = "Stopped"), "still running")
        Assert.IsFalse(File.Exists(Path.Combine(Folder, "ReadResult.ref")))
    End Sub

    <Test()>
    Public Sub ChangedSettingIsReadAndTheTimerRefreshesWithIt()
        WriteSetting(Suite.Current, "PC01")
        Dim lobjService As New InProcess
        lobjService.Start()
        Try
            Assert.AreEqual("IP位址更新成功！", ReadKey("ReadResult.ref", "Msg"))
            ' GetSystemInfo's processor type of this machine (x86-64).
            Assert.AreEqual("8664", Field(lobjService, "mstrMac", GetType(Global.BelvoTro.BelvoTro)))
            ' The interval setting is in minutes: 30 gives 30 × 60 × 1000 = 1 800 000 ms.
            Assert.AreEqual(30 * 60 * 1000, lobjService.Timer.Interval)
            ' A disabled identifier and a refresh every 0.002 minutes (120 ms).
            WriteSetting(Suite.Current, "PC03", "0.002")
            Assert.IsTrue(WaitFor(Function() ReadKey("ReadResult.ref", "Msg") = "此識別碼已被停用！"), ReadKey("ReadResult.ref", "Msg"))
            Assert.AreEqual("1", ReadKey("ReadResult.ref", "Error"))
        Finally
            lobjService.Halt()
        End Try
    End Sub

    <Test()>
    Public Sub PauseStopsTheTimerAndContinueStartsIt()
        WriteSetting(Suite.Current, "PC01")
        Dim lobjService As New InProcess
        lobjService.Start()
        Try
            lobjService.Pause()
            ' The Timer property reads the field each time, so both checks see the same timer that
            ' Pause and Continue act on.
            Assert.IsFalse(lobjService.Timer.Enabled)
            lobjService.Resume()
            Assert.IsTrue(lobjService.Timer.Enabled)
        Finally
            lobjService.Halt()
        End Try
    End Sub

    <Test()>
    Public Sub NewerVersionOnTheServerStartsZenbeMexWhichStopsTheServiceAndUpdates()
        WriteSetting(Suite.NewerWithFiles, "PC01")
        Try
            Service().Start()
            ' This wait is longer than the others because the update runs through ZenbeMex
            ' stopping the service, downloading the files and writing them.
            Assert.IsTrue(WaitFor(Function() File.Exists(Path.Combine(Folder, "lib/Update.txt")), 30), "no update written")
            ' Single requires that ZenbeMex was started exactly once. Its arguments are the
            ' service URL and company A000, each preceded by Chr(1).
            Assert.AreEqual(Chr(1) & Suite.NewerWithFiles & "/WebService.asmx" & Chr(1) & "A000", Arguments("ZenbeMex").Values.Single())
            Assert.AreEqual("Stopped", Service().Status.ToString())
            Assert.AreEqual("top file" & vbLf, File.ReadAllText(Path.Combine(Folder, "ReadMe.txt")))
        Finally
            ' Its message box waits for an answer.
            Kill("ZenbeMex")
            ' The written files are removed so that the next run's wait for lib/Update.txt cannot
            ' pass early.
            File.Delete(Path.Combine(Folder, "ReadMe.txt"))
            File.Delete(Path.Combine(Folder, "lib/Update.txt"))
        End Try
    End Sub

    <Test()>
    Public Sub EachServerAnswerHasItsMessageAndError()
        ' Each row holds the server URL, identifier, company, expected Msg and expected Error. The
        ' trailing slash checks that the URL still works. B999 is not a known company ("-9"), PC77
        ' is not a known identifier ("-1") and PC03 is disabled ("-3"). Port 1 has no listener, so
        ' the connection fails.
        Dim lobjCases(,) As String = {
            {Suite.Current & "/", "PC01", "A000", "IP位址更新成功！", "0"},
            {Suite.Current, "PC01", "B999", "公司代碼輸入錯誤!", "1"},
            {Suite.Current, "PC77", "A000", "伺服器端找不到此識別碼！", "1"},
            {Suite.Current, "PC03", "A000", "此識別碼已被停用！", "1"},
            {"http://127.0.0.1:1/BPM", "PC01", "A000", "連線失敗！", "1"}}
        For i As Integer = 0 To lobjCases.GetUpperBound(0)
            WriteSetting(lobjCases(i, 0), lobjCases(i, 1), "30", lobjCases(i, 2))
            Dim lobjService As New InProcess
            lobjService.Start()
            ' Halting straight after Start keeps the timer from replacing the first refresh's
            ' result before it is checked.
            lobjService.Halt()
            Assert.AreEqual(lobjCases(i, 3), ReadKey("ReadResult.ref", "Msg"), lobjCases(i, 1) & "@" & lobjCases(i, 0))
            Assert.AreEqual(lobjCases(i, 4), ReadKey("ReadResult.ref", "Error"))
        Next
    End Sub

    <Test()>
    Public Sub IdentifierOfAnotherMachineIsRefused()
        Dim lobjOther As New Global.BelvoTro.localhost.WebService With {.Url = Suite.Current & "/WebService.asmx"}
        Dim ldteUpdate As Date
        Dim lstrIP As String = ""
        Assert.AreEqual("0", lobjOther.RefreshIP("8500", "A000", "PC04", "other machine", "OTHER", "30", ldteUpdate, lstrIP, "2.0.0", 1))
        WriteSetting(Suite.Current, "PC04")
        Dim lobjService As New InProcess
        lobjService.Start()
        lobjService.Halt()
        Assert.AreEqual("此識別碼已被別台電腦註冊！", ReadKey("ReadResult.ref", "Msg"))
    End Sub

    <Test()>
    Public Sub StartReplacesZenbeMexByItsDownloadedCopy()
        File.WriteAllText(Path.Combine(Folder, "zenbemex.exe"), "old updater")
        File.WriteAllText(Path.Combine(Folder, "LyNew-zenbemex.exe"), "new updater")
        WriteSetting(Suite.Current, "PC01")
        Dim lobjService As New InProcess
        Try
            lobjService.Start()
            lobjService.Halt()
            ' At start, the downloaded copy must replace zenbemex.exe and then be gone, so the
            ' test checks both the removal and the new content.
            Assert.IsFalse(File.Exists(Path.Combine(Folder, "LyNew-zenbemex.exe")))
            Assert.AreEqual("new updater", File.ReadAllText(Path.Combine(Folder, "zenbemex.exe")))
        Finally
            File.Delete(Path.Combine(Folder, "zenbemex.exe"))
        End Try
    End Sub

    <Test()>
    Public Sub IniRoundTripThroughTheKernel32StandIn()
        Dim lobjIni As New Global.BelvoTro.IniClass
        ' The path uses a Windows backslash while the checks go through Path.Combine, so both
        ' spellings must reach the same file.
        Dim lstrFile As String = Folder & "\Round.ref"
        File.Delete(Path.Combine(Folder, "Round.ref"))
        Assert.IsTrue(lobjIni.SetIniSectionKey("Message", "Msg", "連線失敗！", lstrFile))
        Assert.IsTrue(lobjIni.SetIniSectionKey("Setting", "SysUrl", "http://a/b", lstrFile))
        ' Writing an existing key replaces its value in place rather than adding a second Msg
        ' line, as the exact file text below confirms.
        Assert.IsTrue(lobjIni.SetIniSectionKey("Message", "Msg", "IP位址更新成功！", lstrFile))
        Assert.AreEqual("IP位址更新成功！", lobjIni.GetIniSectionKey("Message", "Msg", lstrFile))
        ' Section and key lookups ignore case, and a missing key gives "".
        Assert.AreEqual("http://a/b", lobjIni.GetIniSectionKey("setting", "sysurl", lstrFile))
        Assert.AreEqual("", lobjIni.GetIniSectionKey("Message", "Error", lstrFile))
        ' Sections keep the order of their first write, and lines end with LF only.
        Assert.AreEqual("[Message]" & vbLf & "Msg=IP位址更新成功！" & vbLf & "[Setting]" & vbLf & "SysUrl=http://a/b" & vbLf, File.ReadAllText(Path.Combine(Folder, "Round.ref")))
    End Sub

    <Test()>
    Public Sub InstallerCommitMarksTheProgramsToRunAsAdministrator()
        ' The installer host's part, as the README shows it.
        Dim lobjInstaller As New Global.BelvoTro.ProjectInstaller
        lobjInstaller.Context = New InstallContext()
        lobjInstaller.Context.Parameters("lydir") = "/opt/LyDir"
        Dim lobjState As New Hashtable
        ' The same state Hashtable is passed to Install and Commit, as an installer host passes it
        ' between the two steps.
        lobjInstaller.Install(lobjState)
        lobjInstaller.Commit(lobjState)
        For Each lstrProgram As String In {"BelvoTro.exe", "SyneRo.exe", "ZenbeMex.exe"}
            ' Each program must be marked under the full path built from the lydir parameter and
            ' the program's file name.
            Assert.AreEqual("RUNASADMIN", Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers", "/opt/LyDir/" & lstrProgram, Nothing))
        Next
    End Sub
End Class
