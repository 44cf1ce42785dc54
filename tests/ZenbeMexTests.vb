''' <summary>
''' Tests the ZenbeMex updater form, which fetches update files from the web service and writes them
''' under the current directory. When its caller is SyneRo.exe, it also stops BelvoTro around the
''' update and afterwards starts the service and SyneRo again. Updater builds the form as SyneRo's
''' launch would, by setting its private caller, service URL and company fields directly. Answering
''' collects the message boxes shown until the form disposes itself. Clean kills any SyneRo the
''' update started, stops the service and deletes every file an update may have written to Folder.
''' </summary>
<TestFixture()>
Public Class ZenbeMexTests
    ''' <summary>
    ''' On a case-sensitive file system, lower-case zenbemex.exe is a different file from the
    ''' updater ZenbeMex.exe, so Clean's delete leaves the updater in place.
    ''' </summary>
    Private ReadOnly mstrWritten() As String = {"ReadMe.txt", "lib/Update.txt", "evil.txt", "zenbemex.exe"}

    <TearDown()>
    Public Sub Clean()
        Kill("SyneRo")
        StopService()
        For Each lstrFile As String In mstrWritten
            File.Delete(Path.Combine(Folder, lstrFile))
        Next
    End Sub

    ''' <summary>The updater as SyneRo starts it: "SyneRo.exe", the web service URL and the company.</summary>
    Private Function Updater(ByVal strCaller As String, ByVal strSysUrl As String) As Global.ZenbeMex.ZenbeMex
        Dim lobjForm As New Global.ZenbeMex.ZenbeMex
        SetField(lobjForm, "mstrCaller", strCaller)
        ' Trimming first keeps a URL that ends in "/", such as Suite.Newer, from becoming
        ' "//WebService.asmx".
        SetField(lobjForm, "mstrUrl", strSysUrl.TrimEnd("/"c) & "/WebService.asmx")
        SetField(lobjForm, "mstrCompID", "A000")
        Return lobjForm
    End Function

    <Test()>
    Public Sub UpdateStopsTheServiceWritesTheFilesAndStartsBothAgain()
        ' The updater's own bytes are kept to prove the update did not overwrite the running
        ' program's file.
        Dim lbytUpdater() As Byte = File.ReadAllBytes(Path.Combine(Folder, "ZenbeMex.exe"))
        Service().Start()
        ' The file appearing shows that the service started; deleting it means the message read
        ' later must come from the stop during the update.
        Assert.IsTrue(WaitFor(Function() File.Exists(Path.Combine(Folder, "ReadResult.ref"))))
        File.Delete(Path.Combine(Folder, "ReadResult.ref"))
        Dim lobjForm As Global.ZenbeMex.ZenbeMex = Updater("SyneRo.exe", Suite.Current)
        ' The wait ends only when SyneRo has been started again and the form has closed itself.
        Dim lobjTexts As List(Of String) = Answering(Sub() lobjForm.Show(), Function() Arguments("SyneRo").Count > 0 AndAlso lobjForm.IsDisposed)

        CollectionAssert.AreEqual({"...線上更新檔案完成..."}, lobjTexts)
        ' The service was stopped for the update: its OnStop cleared the IP.
        Assert.AreEqual("清除IP位址更新成功！", ReadKey("ReadResult.ref", "Msg"))
        Assert.AreEqual("3", lobjForm.lbl_FileCount.Text)
        ' Three files were found and three written; the written count is padded to four
        ' characters.
        Assert.AreEqual("   3", lobjForm.lbl_OkCount.Text)
        Assert.AreEqual("top file" & vbLf, File.ReadAllText(Path.Combine(Folder, "ReadMe.txt")))
        Assert.AreEqual("file in lib" & vbLf, File.ReadAllText(Path.Combine(Folder, "lib/Update.txt")))
        ' The server's zenbemex.exe entry is skipped, not written beside the updater.
        Assert.IsFalse(File.Exists(Path.Combine(Folder, "zenbemex.exe")))
        CollectionAssert.AreEqual(lbytUpdater, File.ReadAllBytes(Path.Combine(Folder, "ZenbeMex.exe")))
        Assert.IsTrue(WaitFor(Function() Service().Status.ToString() = "Running"))
    End Sub

    <Test()>
    Public Sub WithoutTheServiceInstalledTheUpdateStillRuns()
        ' With an empty caller and a fresh temp directory as current directory, ReadMe.txt landing
        ' there shows that files go to the current directory, not to Folder.
        Dim lstrFolder As String = Path.Combine(Path.GetTempPath(), "ZenbeMexTests")
        Directory.CreateDirectory(lstrFolder)
        Environment.CurrentDirectory = lstrFolder
        Try
            Dim lobjForm As Global.ZenbeMex.ZenbeMex = Updater("", Suite.Current)
            CollectionAssert.AreEqual({"...線上更新檔案完成..."}, Answering(Sub() lobjForm.Show(), Function() lobjForm.IsDisposed))
            Assert.AreEqual("top file" & vbLf, File.ReadAllText(Path.Combine(lstrFolder, "ReadMe.txt")))
        Finally
            Environment.CurrentDirectory = Folder
            ' The directory is deleted with everything the update wrote into it, and Folder is
            ' restored first so it is not in use.
            Directory.Delete(lstrFolder, True)
        End Try
    End Sub

    <Test()>
    Public Sub NoFilesOnTheServerIsReportedAndEnds()
        ' Suite.Newer has no update files: the form shows one message, closes, and starts no
        ' SyneRo.
        Dim lobjForm As Global.ZenbeMex.ZenbeMex = Updater("SyneRo.exe", Suite.Newer)
        CollectionAssert.AreEqual({"找不到更新的檔案，請通知系統管理員！"}, Answering(Sub() lobjForm.Show(), Function() lobjForm.IsDisposed))
        Assert.IsTrue(lobjForm.IsDisposed)
        Assert.AreEqual(0, Arguments("SyneRo").Count)
    End Sub

    <Test()>
    Public Sub TheUpdaterItselfAndPathsOutsideTheFolderAreNotWritten()
        Dim lobjForm As Global.ZenbeMex.ZenbeMex = Updater("", Suite.Current)
        ' The table has the columns that SqlToFile reads, and the method is invoked through
        ' reflection with no web service involved.
        Dim lobjFiles As New DataTable
        lobjFiles.Columns.Add("filenm", GetType(String))
        lobjFiles.Columns.Add("filedata", GetType(Byte()))
        lobjFiles.Columns.Add("path", GetType(String))
        lobjFiles.Rows.Add("zenbemex.exe", New Byte() {1}, "")
        lobjFiles.Rows.Add("ReadMe.txt", New Byte() {65}, "")
        ' The "\.." path would put evil.txt in Folder's parent directory.
        lobjFiles.Rows.Add("evil.txt", New Byte() {66}, "\..")
        Dim lobjWrite As Reflection.MethodInfo = lobjForm.GetType().GetMethod("SqlToFile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Only evil.txt is reported as failed; the updater's own name is skipped without a
        ' message, and ReadMe.txt gets the single byte 65, read back as "A".
        CollectionAssert.AreEqual({"evil.txt 檔更新失敗..."}, Answering(Sub() lobjWrite.Invoke(lobjForm, {lobjFiles}), Function() True))
        Assert.IsFalse(File.Exists(Path.Combine(Folder, "zenbemex.exe")))
        Assert.AreEqual("A", File.ReadAllText(Path.Combine(Folder, "ReadMe.txt")))
        Assert.IsFalse(File.Exists(Path.Combine(Folder, "../evil.txt")))
        lobjForm.Dispose()
    End Sub
End Class
