''' <summary>
''' Updates the program's files from a web service, coordinating with the BelvoTro Windows service
''' and any running SyneRo process. On load the form shows itself and starts a timer; each tick
''' reads the service status, keeps polling while it is pending, and otherwise records a status code
''' in mintServiceStatus and calls RunUpdate. If the service is running or paused, RunUpdate stops
''' it, up to two tries, and polls again. Once the service is stopped or missing, it waits for
''' SyneRo to close, loads the file table into mdtAllData, and SqlToFile writes each row to disk.
''' Finally it starts the service again and relaunches the caller.
''' </summary>
Public Class ZenbeMex

    ''' <summary>
    ''' The command line: the calling program ("SyneRo.exe", or empty from the service), the web
    ''' service URL and the company ID, joined by Chr(1).
    ''' </summary>
    Private mstrCommand() As String = (Command() & Chr(1) & Chr(1)).Split(Chr(1))
    ''' <summary>
    ''' The two extra Chr(1) guarantee at least three parts, so indexes 0 to 2 never fail:
    ''' "SyneRo.exe" alone splits to {"SyneRo.exe", "", ""}, leaving the URL and company ID empty.
    ''' </summary>
    Private mstrCaller As String = mstrCommand(0)
    Private mstrUrl As String = mstrCommand(1)
    Private mstrCompID As String = mstrCommand(2)
    Private mobjService As System.ServiceProcess.ServiceController
    ''' <summary>
    ''' 0 = service not found, 1 = running, 2 = stopped, 3 = paused; set by the timer tick and read
    ''' by RunUpdate and SqlToFile.
    ''' </summary>
    Private mintServiceStatus As Integer
    ''' <summary>
    ''' Counts stop attempts made by RunUpdate.
    ''' </summary>
    Private mintStopTime As Integer
    Private mintRetVal As Integer
    Private mblnSpecial As Boolean
    Private mdtAllData As DataTable

    ''' <summary>
    ''' Any exception while showing the form or starting the check closes the application.
    ''' </summary>
    Private Sub LyClientUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Show()
            System.Threading.Thread.Sleep(2000)

            CheckService()

        Catch ex As Exception

            Application.Exit()

        End Try
    End Sub

    Private Sub TM_CheckService_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TM_CheckService.Tick
        Try
            ' The timer is stopped first and restarted only for pending states, so each tick polls
            ' exactly once and a slow tick cannot overlap the next.
            TM_CheckService.Stop()

            If mobjService IsNot Nothing Then mobjService.Dispose()
            ' A new controller is made each tick so Status reflects the current state; reading
            ' Status throws when no such service exists, which the Catch maps to status 0.
            mobjService = New System.ServiceProcess.ServiceController("BelvoTro")

            Select Case mobjService.Status

                Case ServiceProcess.ServiceControllerStatus.Running
                    lbl_Msg.Text = "已啟動服務"
                    mintServiceStatus = 1
                    RunUpdate()

                Case ServiceProcess.ServiceControllerStatus.ContinuePending, ServiceProcess.ServiceControllerStatus.StartPending
                    lbl_Msg.Text = "服務啟動中..."
                    TM_CheckService.Start()

                Case ServiceProcess.ServiceControllerStatus.Stopped
                    lbl_Msg.Text = "已停止服務"
                    mintServiceStatus = 2
                    RunUpdate()

                Case ServiceProcess.ServiceControllerStatus.StopPending
                    lbl_Msg.Text = "服務停止中..."
                    TM_CheckService.Start()

                Case ServiceProcess.ServiceControllerStatus.PausePending
                    lbl_Msg.Text = "服務暫停中..."
                    TM_CheckService.Start()

                Case ServiceProcess.ServiceControllerStatus.Paused
                    lbl_Msg.Text = "已暫停服務"
                    mintServiceStatus = 3
                    RunUpdate()

            End Select

        Catch ex As Exception
            lbl_Msg.Text = "找不到服務程式"
            mintServiceStatus = 0
            RunUpdate()
        End Try
    End Sub

    Private Sub SqlToFile(ByVal dtTemp As DataTable)
        Dim Row As DataRow
        Dim intCount As Integer = 0
        Dim intRow As Integer
        Dim strFile As String
        Dim arNotWriteFile() As String
        Dim strNotWriteFile As String
        Dim bytData() As Byte
        Dim strDirectory As String
        Dim pFile As System.IO.FileStream

        Try

            lbl_Msg.Text = "資料更新中..."
            lbl_3.Enabled = True
            lbl_4.Enabled = True

            intCount = dtTemp.Rows.Count
            pgb_Msg.Maximum = intCount
            Me.Update()

            ' A comma-separated list of file names never written; it is compared
            ' case-insensitively, so "ZenbeMex.EXE" is skipped as well.
            arNotWriteFile = "zenbemex.exe".Split(New Char() {","c})

            For intRow = 0 To intCount - 1
                ' The progress value is 1-based: five rows give Maximum 5 and values 1 through 5.
                pgb_Msg.Value = intRow + 1
                lbl_FileNm.Text = dtTemp.Rows(intRow).Item("filenm")
                Me.Update()

                Row = dtTemp.Rows(intRow)

                strFile = Row("filenm").ToString().TrimEnd()
                mblnSpecial = False
                For Each strNotWriteFile In arNotWriteFile
                    If strNotWriteFile.ToLower = strFile.ToLower Then
                        mblnSpecial = True
                        Exit For
                    End If
                Next

                If Not (mblnSpecial) Then
                    System.Windows.Forms.Application.DoEvents()
                    bytData = Row("filedata")
                    ' The path is prefixed with "." and given a trailing separator, so path "\Lib"
                    ' with file "a.dll" gives ".\Lib\a.dll". An empty path writes into the working
                    ' folder.
                    strDirectory = IIf(Row("path").ToString().TrimEnd.Length = 0, "", "." & Row("path").ToString().TrimEnd & "\")

                    ' A target outside the working folder stops the whole remaining update; files
                    ' already written stay as they are.
                    If Not IsUnderCurrentFolder(strDirectory & strFile) Then
                        System.Windows.Forms.MessageBox.Show(strFile & " 檔更新失敗...", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    If strDirectory.Length <> 0 Then
                        If System.IO.Directory.Exists(strDirectory) = False Then
                            System.IO.Directory.CreateDirectory(strDirectory)
                        End If
                    End If

                    '將Byte寫入文件
                    Try
                        ' FileMode.Create replaces an existing file of the same name with the new
                        ' bytes.
                        pFile = New System.IO.FileStream(strDirectory & strFile, System.IO.FileMode.Create)
                        pFile.Write(bytData, 0, bytData.Length)
                        pFile.Close()
                    Catch ex As Exception
                        If pFile IsNot Nothing Then pFile.Close()
                        System.Windows.Forms.MessageBox.Show(strFile & " 檔更新失敗...", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                        Exit Sub
                    End Try

                End If

                ' Pads the count to four characters, so 7 shows as "   7".
                lbl_OkCount.Text = pgb_Msg.Value.ToString.PadLeft(4, " ")
                Me.Update()

            Next

            Me.Cursor = System.Windows.Forms.Cursors.Default
            System.Windows.Forms.MessageBox.Show("...線上更新檔案完成...", "Online Update", System.Windows.Forms.MessageBoxButtons.OK)

            ' The service and caller are restarted only when a caller path was given and exists.
            ' Since RunUpdate reaches here only with status 2 or 0, the service is started only
            ' when it exists.
            If mstrCaller.Trim <> "" Then
                If System.IO.File.Exists(mstrCaller) Then
                    mobjService = New System.ServiceProcess.ServiceController("BelvoTro")
                    ' A service that is not installed (status 0) is not started.
                    If mintServiceStatus <> 0 Then mobjService.Start()

                    If mstrCaller <> "" Then
                        Dim pProcess As New System.Diagnostics.Process

                        pProcess.StartInfo.FileName = mstrCaller
                        pProcess.Start()
                    End If
                End If
            End If
        Catch ex As Exception
            ' End terminates the process at once, without running Application.Exit.
            System.Windows.Forms.MessageBox.Show("線上更新檔案失敗...")
            End
        End Try
    End Sub

    Private Function IsUnderCurrentFolder(ByVal strTarget As String) As Boolean
        Try
            ' The separator is appended so a sibling folder such as "C:\app2" does not pass as
            ' being under "C:\app".
            Dim strBase As String = System.IO.Path.GetFullPath(".")
            If Not strBase.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                strBase &= System.IO.Path.DirectorySeparatorChar
            End If
            ' GetFullPath resolves ".." segments, so ".\..\x.dll" resolves outside the base and
            ' fails. Invalid path characters throw and yield False.
            Dim strFull As String = System.IO.Path.GetFullPath(strTarget)
            Return strFull.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub GetUpdateData()
        Dim strError As String = ""

        Try
            lbl_3.Enabled = False
            lbl_4.Enabled = False
            strError = LyGetUpdateData()

            If strError.Trim <> "" Then
                ' For "-1" only a message is shown; mintRetVal is still -1, which makes RunUpdate
                ' abandon the update.
                If strError = "-1" Then
                    System.Windows.Forms.MessageBox.Show("找不到更新的檔案，請通知系統管理員！", "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                Else
                    Throw New Exception(strError)
                End If
            End If

            lbl_FileCount.Text = mdtAllData.Rows.Count

        Catch ex As Exception
            strError &= ex.Message
            System.Windows.Forms.MessageBox.Show(strError, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the web service for the update files and keeps their table in mdtAllData. Returns ""
    ''' on success, "-1" when the server has no files, else the error; mintRetVal is then -1.
    ''' </summary>
    Private Function LyGetUpdateData() As String
        Dim lobjWS As New localhost.WebService
        Dim ldsData As DataSet = Nothing
        Dim lstrResult As String
        mintRetVal = -1
        Try
            lobjWS.Url = mstrUrl
            ' Any result other than "0" is handed back unchanged as the error text.
            lstrResult = lobjWS.LyGetUpdateFile("8500", mstrCompID, 1, ldsData)
            If lstrResult <> "0" Then Return lstrResult
            mdtAllData = ldsData.Tables(0)
            mintRetVal = 0
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Private Function CheckDrasarex() As Boolean
        Dim p As System.Diagnostics.Process
        Dim intCount As Integer
        Dim blnActive As Boolean

        Try
            lbl_Msg.Text = "更新程式檢查中..."
            Me.Update()

            pgb_Msg.Maximum = 10
            ' Up to ten passes, each sleeping two seconds while a SyneRo process is seen, so the
            ' wait is about twenty seconds at most.
            For intCount = 1 To 10
                blnActive = False
                For Each p In System.Diagnostics.Process.GetProcesses()
                    If p.ProcessName.ToLower = "SyneRo".ToLower Then
                        System.Threading.Thread.Sleep(2000)
                        blnActive = True
                        Exit For
                    End If
                Next

                If blnActive = False Then
                    Exit For
                End If

                System.Windows.Forms.Application.DoEvents()
                pgb_Msg.Value = intCount
                Me.Update()
            Next

            ' intCount is 11 only when every pass found SyneRo. Exit For leaves it at the pass
            ' where SyneRo was gone, for example 3.
            If intCount > 10 Then
                MsgBox("請關閉SyneRo相關程式後，重新啟動 ZenbeMex 進行程式線上更新！")
                Return False
            Else
                pgb_Msg.Value = 0
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub CheckService()
        Try
            lbl_Msg.Text = "檢查服務狀態中..."

            ' Only starts the timer; the actual status read happens in the tick handler.
            TM_CheckService.Start()

        Catch ex As Exception
            lbl_Msg.Text = "找不到服務程式"
        End Try
    End Sub

    Private Sub RunUpdate()
        Try
            ' Stopped (2), or not installed (0): there is nothing to stop.
            If mintServiceStatus = 2 OrElse mintServiceStatus = 0 Then
                If CheckDrasarex() = False Then
                    ' Throwing here routes every failed precondition to the Catch, which exits the
                    ' application.
                    Throw New Exception
                End If

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                lbl_Msg.Text = "資料讀取中..."
                Me.Update()

                Call GetUpdateData()

                If mintRetVal = -1 Then Throw New Exception

                If (mdtAllData.Rows.Count = 0) Then
                    System.Windows.Forms.MessageBox.Show("無最新資料可更新...")
                    Throw New Exception
                End If

                Call SqlToFile(mdtAllData)
                ' Exits even when SqlToFile stopped early after a failed file.
                System.Windows.Forms.Application.Exit()
            Else
                mintStopTime += 1
                ' The first two calls stop the service and restart polling. The third only asks
                ' the user to stop it by hand, and the timer is not restarted.
                If mintStopTime < 3 Then
                    mobjService.Stop()
                    TM_CheckService.Start()
                    Call CheckService()
                Else
                    MsgBox("請手動停止BelvoTro服務，重新啟動 ZenbeMex 進行程式線上更新！")
                End If
            End If

        Catch ex As Exception
            Application.Exit()
        End Try
    End Sub

End Class
