''' <summary>
''' Tests the frmUnInstall form, which reads UnSys.ref and MsgText.ref from Folder, shows their
''' texts and, when confirmed, runs Msiexec with the product code. A one-time setup puts the
''' directory of an Msiexec program at the front of PATH, and the tests read Msiexec.log to see the
''' arguments it was given. Clean deletes that log and rewrites both files as UTF-16 before each
''' test. Raise calls a control's protected On methods to click or press it.
''' </summary>
<TestFixture()>
Public Class UnInstallTests
    ''' <summary>
    ''' The product code is written bare to UnSys.ref;
    ''' ConfirmRunsWindowsInstallerWithTheProductCodeAndCloses expects it inside braces.
    ''' </summary>
    Private Const cntProduct As String = "12345678-1234-1234-1234-123456789ABC"
    Private ReadOnly mstrLog As String = Path.Combine(Folder, "Msiexec.log")

    <OneTimeSetUp()>
    Public Sub WindowsInstallerStandIn()
        ' ":" is the Unix PATH separator, and putting the directory first means its Msiexec is
        ' found before any other. The relative path is resolved from Folder.
        Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(Folder, "../../stubs/Msiexec")) & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    <SetUp()>
    Public Sub Clean()
        ' Deleting the log lets tests use its absence as proof that Msiexec never ran.
        File.Delete(mstrLog)
        WriteUnSys(cntProduct)
        ' "$BR$" marks a line break, which OpenShowsTheMessageAndTheLabels expects to be shown as
        ' CRLF.
        File.WriteAllText(Path.Combine(Folder, "MsgText.ref"), "確定要移除嗎？$BR$第二行", Encoding.Unicode)
    End Sub

    Private Sub WriteUnSys(ByVal strProduct As String)
        ' The entries are separated by CRLF; UnInstallProject is the value a confirm click passes
        ' on, and each test may replace it.
        File.WriteAllText(Path.Combine(Folder, "UnSys.ref"), "ProJectName=DorvaLia Connect" & vbCrLf & "ConfirmText=確定移除" & vbCrLf & "ExitText=取消移除" & vbCrLf & "UnInstallProject=" & strProduct & vbCrLf, Encoding.Unicode)
    End Sub

    Private Function Open() As Global.UnInstall.frmUnInstall
        Dim lobjForm As New Global.UnInstall.frmUnInstall
        lobjForm.Show()
        ' Messages are pumped once after Show so that the labels are settled before assertions
        ' read them.
        Application.DoEvents()
        Return lobjForm
    End Function

    ''' <summary>What Windows Forms does when the user acts on the control.</summary>
    Private Sub Raise(ByVal objControl As Control, ByVal strEvent As String, ByVal objArgs As EventArgs)
        ' The method is looked up by name among the control's non-public instance methods and
        ' invoked with the given arguments, which raises the matching event.
        objControl.GetType().GetMethod(strEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objControl, {objArgs})
    End Sub

    <Test()>
    Public Sub OpenShowsTheMessageAndTheLabels()
        Dim lobjForm As Global.UnInstall.frmUnInstall = Open()
        Assert.AreEqual("確定要移除嗎？" & vbCrLf & "第二行", lobjForm.lbl_Msg.Text)
        Assert.AreEqual("DorvaLia Connect", lobjForm.lbl_BottomMsg.Text)
        Assert.AreEqual("確定移除", lobjForm.lbl_Confirm.Text)
        Assert.AreEqual("取消移除", lobjForm.lbl_Exit.Text)
        lobjForm.Dispose()
    End Sub

    <Test()>
    Public Sub MissingOrBlankMessageFileShowsTheBuiltInMessage()
        ' Nothing stands for a missing file and "  " for a file with only blanks; both must fall
        ' back to the message built into the form.
        For Each lstrText As String In {Nothing, "  "}
            File.Delete(Path.Combine(Folder, "MsgText.ref"))
            If lstrText IsNot Nothing Then File.WriteAllText(Path.Combine(Folder, "MsgText.ref"), lstrText, Encoding.Unicode)
            Dim lobjForm As Global.UnInstall.frmUnInstall = Open()
            StringAssert.StartsWith(vbCrLf & "移除程式會將本程式完整由此電腦移除", lobjForm.lbl_Msg.Text)
            lobjForm.Dispose()
        Next
    End Sub

    <Test()>
    Public Sub ConfirmRunsWindowsInstallerWithTheProductCodeAndCloses()
        Dim lobjForm As Global.UnInstall.frmUnInstall = Open()
        ' PictureBox1 is the confirm picture; the log holds the arguments "/x {code}" that the
        ' form passed, followed by a newline.
        Raise(lobjForm.PictureBox1, "OnClick", EventArgs.Empty)
        Assert.AreEqual("/x {" & cntProduct & "}" & vbLf, File.ReadAllText(mstrLog))
        Assert.IsTrue(lobjForm.IsDisposed)
    End Sub

    <Test()>
    Public Sub ConfirmWithoutAProductCodeOnlyCloses()
        ' With a value that is not a GUID, confirming closes the form without running Msiexec.
        WriteUnSys("not-a-guid")
        Dim lobjForm As Global.UnInstall.frmUnInstall = Open()
        Raise(lobjForm.PictureBox1, "OnClick", EventArgs.Empty)
        Assert.IsFalse(File.Exists(mstrLog))
        Assert.IsTrue(lobjForm.IsDisposed)
    End Sub

    <Test()>
    Public Sub CancelCloses()
        Dim lobjForm As Global.UnInstall.frmUnInstall = Open()
        Raise(lobjForm.PictureBox2, "OnClick", EventArgs.Empty)
        Assert.IsFalse(File.Exists(mstrLog))
        Assert.IsTrue(lobjForm.IsDisposed)
    End Sub

    <Test()>
    Public Sub PressingAPictureShowsItsOutImageAndReleasingItsInImage()
        Dim lobjForm As Global.UnInstall.frmUnInstall = Open()
        ' A left-button single press at point 5,5, used for both the press and the release.
        Dim lobjPress As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        For Each lobjPicture As PictureBox In {lobjForm.PictureBox1, lobjForm.PictureBox2}
            Raise(lobjPicture, "OnMouseDown", lobjPress)
            ' While pressed the pixel at 5,5 is grey (192,192,192); after release it is white.
            ' ToArgb compares the colours by value.
            Assert.AreEqual(Drawing.Color.FromArgb(192, 192, 192).ToArgb(), CType(lobjPicture.Image, Drawing.Bitmap).GetPixel(5, 5).ToArgb())
            Raise(lobjPicture, "OnMouseUp", lobjPress)
            Assert.AreEqual(Drawing.Color.White.ToArgb(), CType(lobjPicture.Image, Drawing.Bitmap).GetPixel(5, 5).ToArgb())
        Next
        lobjForm.Dispose()
    End Sub
End Class
