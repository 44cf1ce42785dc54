''' <summary>
''' Drives the SyneRo main window and its frm_Setting form in-process, checking what they read from
''' and write to Setting.ref and ReadResult.ref, how they control the BelvoTro service and when they
''' start ZenbeMex. Before each test, Clean stops the service and rewrites both files to point at
''' Suite.Current with identifier PC01. After each test, CloseForms disposes every form the test
''' opened, kills any ZenbeMex process and stops the service again. Forms are opened through Open or
''' Settings so that they land in mobjForms. Answering closes the message boxes a step shows and
''' hands their texts to the assertions.
''' </summary>
<TestFixture()>
Public Class SyneRoTests
    ''' <summary>
    ''' Every form a test creates is kept here so that CloseForms can dispose it even when an
    ''' assertion fails partway through the test.
    ''' </summary>
    Private mobjForms As New List(Of Form)

    <SetUp()>
    Public Sub Clean()
        ' Tests that expect the stopped status when the window opens depend on no earlier test
        ' leaving BelvoTro running.
        StopService()
        WriteSetting(Suite.Current, "PC01")
        WriteResult("IP位址更新成功！")
    End Sub

    <TearDown()>
    Public Sub CloseForms()
        For Each lobjForm As Form In mobjForms
            lobjForm.Dispose()
        Next
        mobjForms.Clear()
        ' ZenbeMex runs as a separate process started by the window, so disposing the forms does
        ' not end it; it is found by its command line and killed.
        Kill("ZenbeMex")
        StopService()
    End Sub

    ''' <summary>Opens the main window as the program does, answering the message boxes it shows.</summary>
    Private Function Open(Optional ByVal objAnswer As DialogResult = DialogResult.OK, Optional ByVal objTexts As List(Of String) = Nothing) As Global.SyneRo.SyneRo
        Dim lobjForm As New Global.SyneRo.SyneRo
        mobjForms.Add(lobjForm)
        ' The condition is already true, so only message boxes shown while Show runs are answered:
        ' the timer in Answering ticks inside their modal loop.
        Dim lobjShown As List(Of String) = Answering(Sub() lobjForm.Show(), Function() True, objAnswer)
        ' Open returns the form, so texts reach the caller only through a list the caller passes
        ' in.
        If objTexts IsNot Nothing Then objTexts.AddRange(lobjShown)
        Return lobjForm
    End Function

    ''' <summary>
    ''' The form is shown without Answering; each test that clicks Save wraps that click in
    ''' Answering.
    ''' </summary>
    Private Function Settings() As Global.SyneRo.frm_Setting
        Dim lobjForm As New Global.SyneRo.frm_Setting
        mobjForms.Add(lobjForm)
        lobjForm.Show()
        Return lobjForm
    End Function

    <Test()>
    Public Sub OpenShowsSettingResultAndServiceAndKeepsThemCurrent()
        Dim lobjForm As Global.SyneRo.SyneRo = Open()
        ' The status text is awaited rather than read at once; the other fields are then compared
        ' with what Clean wrote.
        Assert.IsTrue(WaitFor(Function() lobjForm.txt_Service.Text = "已停止服務"), lobjForm.txt_Service.Text)
        Assert.AreEqual(Suite.Current, lobjForm.txt_SysUrl.Text)
        Assert.AreEqual("PC01", lobjForm.txt_UpID.Text)
        Assert.AreEqual("8664", lobjForm.txt_Mac.Text)
        Assert.AreEqual(Environment.MachineName, lobjForm.txt_PCName.Text)
        Assert.AreEqual("127.0.0.1", lobjForm.txt_IPAddress.Text)
        Assert.AreEqual("12/15/2026 10:00:00", lobjForm.txt_UpdateTime.Text)
        Assert.AreEqual("IP位址更新成功！", lobjForm.txt_Msg.Text)
        Assert.AreEqual(Drawing.Color.Blue, lobjForm.txt_Msg.ForeColor)
        Assert.AreEqual("啟動服務", lobjForm.btn_Service.Text)
        ' Refreshing is off while the service is stopped; RefreshNowRegistersAndShowsTheNewResult
        ' waits for it to turn on once BelvoTro runs.
        Assert.IsFalse(lobjForm.btn_RefreshIP.Enabled)

        ' The file is rewritten while the window stays open, so the window must pick up the change
        ' by itself within 5 seconds. With Error 1 the message turns red and this update time is
        ' shown as empty text.
        WriteResult("連線失敗！", "1", "127.0.0.1", "01/01/1900")
        Assert.IsTrue(WaitFor(Function() lobjForm.txt_Msg.Text = "連線失敗！", 5))
        Assert.AreEqual(Drawing.Color.Red, lobjForm.txt_Msg.ForeColor)
        Assert.AreEqual("", lobjForm.txt_UpdateTime.Text)
    End Sub

    <Test()>
    Public Sub SettingsSaveRegistersAndWritesSetting()
        Dim lobjForm As Global.SyneRo.frm_Setting = Settings()
        Assert.AreEqual(Suite.Current, lobjForm.txt_SysUrl.Text)
        lobjForm.txt_UpID.Text = "PC02"
        ' 45 lies inside the range of 5 to 1440 that SettingsRefuseEmptyFieldsAndMinutesOutOfRange
        ' checks.
        lobjForm.txt_Sec.Text = "45"
        ' An empty list means Save showed no message box; the form then hides instead of staying
        ' visible.
        Assert.IsEmpty(Answering(Sub() lobjForm.btn_Save.PerformClick(), Function() True))
        Assert.IsFalse(lobjForm.Visible)
        Assert.AreEqual("PC02", ReadKey("Setting.ref", "UpDateID"))
        Assert.AreEqual("45", ReadKey("Setting.ref", "UpDateSec"))
        ' txt_compid was never edited, so A000 here is the value the form loaded from Clean's
        ' Setting.ref.
        Assert.AreEqual("A000", ReadKey("Setting.ref", "CompanyID"))
    End Sub

    <Test()>
    Public Sub SettingsRefuseEmptyFieldsAndMinutesOutOfRange()
        Dim lobjForm As Global.SyneRo.frm_Setting = Settings()
        Dim lobjCases As New List(Of Tuple(Of TextBox, String, String)) From {
            Tuple.Create(lobjForm.txt_SysUrl, "http://", "連線位置：不可空白!"),
            Tuple.Create(lobjForm.txt_compid, " ", "公司代碼：不可空白!"),
            Tuple.Create(lobjForm.txt_UpID, "", "識別碼：不可空白!"),
            Tuple.Create(lobjForm.txt_Sec, "4", "自動更新時間：必需介於5-1440之間!"),
            Tuple.Create(lobjForm.txt_Sec, "1441", "自動更新時間：必需介於5-1440之間!")}
        For Each lobjCase In lobjCases
            Dim lstrGood As String = lobjCase.Item1.Text
            lobjCase.Item1.Text = lobjCase.Item2
            CollectionAssert.AreEqual({lobjCase.Item3}, Answering(Sub() lobjForm.btn_Save.PerformClick(), Function() True))
            lobjCase.Item1.Text = lstrGood
        Next
        Assert.IsTrue(lobjForm.Visible)
        ' None of the five refusals wrote Setting.ref.
        Assert.AreEqual("PC01", ReadKey("Setting.ref", "UpDateID"))
    End Sub

    <Test()>
    Public Sub ServerRefusalShowsItsMessageAndWritesNothing()
        Dim lobjForm As Global.SyneRo.frm_Setting = Settings()
        lobjForm.txt_UpID.Text = "PC77"
        ' PC77 passes the local checks, so the one message comes from the web service's answer,
        ' and Setting.ref keeps PC01.
        CollectionAssert.AreEqual({"伺服器端找不到此識別碼！"}, Answering(Sub() lobjForm.btn_Save.PerformClick(), Function() True))
        Assert.AreEqual("PC01", ReadKey("Setting.ref", "UpDateID"))
    End Sub

    <Test()>
    Public Sub ServiceButtonStartsAndStopsBelvoTro()
        Dim lobjForm As Global.SyneRo.SyneRo = Open()
        Assert.IsTrue(WaitFor(Function() lobjForm.txt_Service.Text = "已停止服務"), lobjForm.txt_Service.Text)
        ' With the file gone, the success message awaited below can only come from the service's
        ' own write after it starts.
        File.Delete(Path.Combine(Folder, "ReadResult.ref"))
        lobjForm.btn_Service.PerformClick()
        ' Starting gets 20 seconds, longer than the default wait.
        Assert.IsTrue(WaitFor(Function() lobjForm.txt_Service.Text = "已啟動服務", 20), lobjForm.txt_Service.Text)
        Assert.AreEqual("停止服務", lobjForm.btn_Service.Text)
        Assert.IsTrue(WaitFor(Function() lobjForm.txt_Msg.Text = "IP位址更新成功！"), lobjForm.txt_Msg.Text)

        lobjForm.btn_Service.PerformClick()
        Assert.IsTrue(WaitFor(Function() lobjForm.txt_Service.Text = "已停止服務", 20), lobjForm.txt_Service.Text)
        Assert.AreEqual("Stopped", Service().Status.ToString())
        ' Stopping writes the clearing message and empties the IP address.
        Assert.IsTrue(WaitFor(Function() lobjForm.txt_Msg.Text = "清除IP位址更新成功！"), lobjForm.txt_Msg.Text)
        Assert.AreEqual("", lobjForm.txt_IPAddress.Text)
    End Sub

    <Test()>
    Public Sub ServiceButtonOnAServiceStoppedMeanwhileShowsItStopped()
        Service().Start()
        Dim lobjForm As Global.SyneRo.SyneRo = Open()
        Assert.IsTrue(WaitFor(Function() lobjForm.txt_Service.Text = "已啟動服務", 20), lobjForm.txt_Service.Text)
        ' The service stops behind the window's back, so when the button is clicked the window
        ' still shows it running.
        Service().Stop()
        lobjForm.btn_Service.PerformClick()
        Assert.IsTrue(WaitFor(Function() lobjForm.txt_Service.Text = "已停止服務", 20), lobjForm.txt_Service.Text)
        Assert.IsTrue(lobjForm.btn_Service.Enabled)
        Assert.AreEqual("啟動服務", lobjForm.btn_Service.Text)
    End Sub

    <Test()>
    Public Sub RefreshNowRegistersAndShowsTheNewResult()
        Service().Start()
        Dim lobjForm As Global.SyneRo.SyneRo = Open()
        ' The button turning on is the sign that the window has seen the service running.
        Assert.IsTrue(WaitFor(Function() lobjForm.btn_RefreshIP.Enabled, 20), lobjForm.txt_Service.Text)
        ' An old failed result with no IP means the checks below pass only if the click itself
        ' wrote and showed a new result.
        WriteResult("old", "1", "")
        lobjForm.btn_RefreshIP.PerformClick()
        ' These checks run right after the click with no wait, so the refresh has finished when
        ' PerformClick returns.
        Assert.AreEqual("IP位址更新成功！", ReadKey("ReadResult.ref", "Msg"))
        Assert.AreEqual("IP位址更新成功！", lobjForm.txt_Msg.Text)
        Assert.AreEqual("127.0.0.1", lobjForm.txt_IPAddress.Text)
        Assert.AreEqual(Drawing.Color.Blue, lobjForm.txt_Msg.ForeColor)
    End Sub

    <Test()>
    Public Sub ExitClosesTheWindow()
        Dim lobjForm As Global.SyneRo.SyneRo = Open()
        lobjForm.btn_exit.PerformClick()
        Assert.IsTrue(lobjForm.IsDisposed)
    End Sub

    <Test()>
    Public Sub NewerVersionAtStartPromptsAndYesStartsZenbeMexInItsFolder()
        ' Suite.Newer reports a newer version, so opening prompts for an update. Its URL also ends
        ' in "/", unlike the other two.
        WriteSetting(Suite.Newer, "PC01")
        Dim lobjTexts As New List(Of String)
        ' Started from another directory.
        Environment.CurrentDirectory = Path.GetTempPath()
        ' The directory is restored even if Open throws, because later tests and the server
        ' processes work from Folder.
        Try
            Open(DialogResult.Yes, lobjTexts)
        Finally
            Environment.CurrentDirectory = Folder
        End Try
        CollectionAssert.AreEqual({"已有新的版本，程式將執行更新，是否繼續執行？"}, lobjTexts)
        Assert.IsTrue(WaitFor(Function() Arguments("ZenbeMex").Count > 0), "ZenbeMex did not start")
        ' Arguments joins what follows ZenbeMex.exe with spaces. Here there is one argument in
        ' which ChrW(1) separates the caller, the service URL and the company, and Newer's
        ' trailing "/" gives "BPM/WebService.asmx".
        Assert.AreEqual("SyneRo.exe" & ChrW(1) & Suite.Newer & "WebService.asmx" & ChrW(1) & "A000", Arguments("ZenbeMex").Values.Single())
        ' readlink on /proc/<id>/cwd prints the process's working directory, which must be Folder
        ' although SyneRo was opened from the temp directory.
        Dim lobjDirectory As Process = Process.Start(New ProcessStartInfo("readlink", "/proc/" & Arguments("ZenbeMex").Keys.Single().Id & "/cwd") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Assert.AreEqual(Folder.TrimEnd("/"c), lobjDirectory.StandardOutput.ReadToEnd().Trim())
    End Sub

    <Test()>
    Public Sub UpdateSignalInTheResultPromptsAndNoStartsNothing()
        ' This result triggers the same prompt even though the setting points at Suite.Current.
        WriteResult("-8", "1")
        Dim lobjTexts As New List(Of String)
        Open(DialogResult.No, lobjTexts)
        CollectionAssert.AreEqual({"已有新的版本，程式將執行更新，是否繼續執行？"}, lobjTexts)
        ' After the No answer, WaitFor gives up after 3 seconds and returns false, because no
        ' ZenbeMex appears.
        Assert.IsFalse(WaitFor(Function() Arguments("ZenbeMex").Count > 0, 3))
    End Sub
End Class
