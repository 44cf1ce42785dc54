' Runs the main window of a client that reads its settings and its last result from two INI files
' beside the executable, shows them, watches the Windows service named BelvoTro, and hands over to
' ZenbeMex.exe when an update is signalled. On load it first swaps in any pending "LyNew-" copy of
' the updater. It then loads the INI values into CommonModule's shared globals, and only after
' that asks the web service for a version check, because that check builds its URL from those
' globals. TM_CheckService polls the service, restarts itself while a state is pending, and stores
' the settled state in mintServiceStatus for ChangeButton and btn_Service_Click. A "-8" from the
' result file or from a refresh stops the status timer and goes to softUpdate, whose every branch
' calls Application.Exit.
Imports System.ServiceProcess

''' <summary>
''' Main form. It shows settings from Setting.ref and the last result from ReadResult.ref, polls the
''' BelvoTro service, and hands off to ZenbeMex.exe when the server reports a newer version.
''' </summary>
Public Class SyneRo
    ''' <summary>
    ''' Holds a comma-separated list of file names for UpdateSpecialFile; with no comma it splits
    ''' into the single entry "zenbemex.exe".
    ''' </summary>
    Private Const mstrSpecialNm As String = "zenbemex.exe"
    Private mstrSetPath As String = ""
    Private mstrMsgPath As String = ""
    Private mobjService As ServiceProcess.ServiceController
    ''' <summary>
    ''' Drives both the button caption and the action btn_Service_Click takes, so it must match the
    ''' last state TM_CheckService saw.
    ''' </summary>
    Private mintServiceStatus As CommonModule.ServiceStatus = CommonModule.ServiceStatus.ServiceStart

    Private Sub SyneRo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strPath As String = ""
        Try
            ' Runs before anything reads the INI files, so a staged updater replaces the old one
            ' before it can be launched.
            UpdateSpecialFile()
            '取檔案版本
            Gp1.Text = "本機資訊 V" & CommonModule.gstrVar

            strPath = Application.StartupPath
            ' StartupPath may come with or without a trailing backslash, and both INI paths below
            ' are built by plain concatenation.
            If Not strPath.EndsWith("\") Then strPath = strPath & "\"
            mstrSetPath = strPath & CommonModule.cntSetFileName
            mstrMsgPath = strPath & CommonModule.cntMsgFileName
            ' Must come before CheckVarToUpdate, which reads gstrSysUrl and gstrCompID from the
            ' globals filled here.
            ReadStatus()

            ' True means the server answered "-4"; the status timer is stopped so its ReadStatus
            ' ticks cannot start a second update prompt.
            If CheckVarToUpdate() Then
                TM_CheckStatus.Stop()
                softUpdate()
            Else
                Threading.Thread.Sleep(3000)
                CheckService()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_Setting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Setting.Click
        frm_Setting.ShowDialog()
        ' Reloads after the dialog closes so edits to the settings file show at once.
        ReadStatus()
    End Sub

    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub
    '更新狀態用Timer
    Private Sub TM_CheckStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TM_CheckStatus.Tick
        ReadStatus()
    End Sub
    '檢查服務狀態Timer
    Private Sub TM_CheckService_Tick(sender As System.Object, e As System.EventArgs) Handles TM_CheckService.Tick
        Try
            ' Stopped first so a slow Status query cannot overlap the next tick; the pending cases
            ' start it again to keep polling until the state settles.
            TM_CheckService.Stop()
            ' A fresh controller is made on every check, and the last one is released.
            ' btn_Service_Click relies on this field being set here.
            If mobjService IsNot Nothing Then mobjService.Dispose()
            mobjService = New ServiceProcess.ServiceController("BelvoTro")
            Select Case mobjService.Status
                Case ServiceProcess.ServiceControllerStatus.Running
                    txt_Service.Text = "已啟動服務"
                    mintServiceStatus = CommonModule.ServiceStatus.ServiceStart
                    ChangeButton()
                ' Pending states leave mintServiceStatus and the buttons unchanged, so btn_Service
                ' stays disabled until a settled state calls ChangeButton.
                Case ServiceProcess.ServiceControllerStatus.StartPending, ServiceProcess.ServiceControllerStatus.ContinuePending
                    txt_Service.Text = "服務啟動中..."
                    TM_CheckService.Start()
                Case ServiceProcess.ServiceControllerStatus.Stopped
                    txt_Service.Text = "已停止服務"
                    mintServiceStatus = CommonModule.ServiceStatus.ServiceStop
                    ChangeButton()
                Case ServiceProcess.ServiceControllerStatus.StopPending
                    txt_Service.Text = "服務停止中..."
                    TM_CheckService.Start()
                Case ServiceProcess.ServiceControllerStatus.PausePending
                    txt_Service.Text = "服務暫停中..."
                    TM_CheckService.Start()
                Case ServiceProcess.ServiceControllerStatus.Paused
                    txt_Service.Text = "已暫停服務"
                    mintServiceStatus = CommonModule.ServiceStatus.ServicePause
                    ChangeButton()
            End Select
        Catch ex As Exception
            ' Any failure, such as no service named BelvoTro, sets ServiceError, which disables
            ' the service button.
            txt_Service.Text = "找不到服務程式"
            mintServiceStatus = CommonModule.ServiceStatus.ServiceError
            ChangeButton()
        End Try
    End Sub

    Private Sub btn_Service_Click(sender As System.Object, e As System.EventArgs) Handles btn_Service.Click
        Try
            ' Disabled until the next settled poll runs ChangeButton, so repeated clicks cannot
            ' send a second command while one is in progress.
            btn_Service.Enabled = False
            ' Running stops, stopped starts, paused continues; ServiceError sends nothing and only
            ' triggers a fresh check.
            Select Case mintServiceStatus
                Case CommonModule.ServiceStatus.ServiceStart
                    mobjService.Stop()
                Case CommonModule.ServiceStatus.ServiceStop
                    mobjService.Start()
                Case CommonModule.ServiceStatus.ServicePause
                    mobjService.Continue()
            End Select
            CheckService()
        Catch ex As Exception
            ' A failed stop or start, such as on a state changed meanwhile, still shows the status
            ' and frees the button.
            CheckService()
        End Try
    End Sub

    Private Sub btn_RefreshIP_Click(sender As System.Object, e As System.EventArgs) Handles btn_RefreshIP.Click
        Dim strCheck As String = ""
        Try
            ' strCheck is filled by LyRefreshIP; "-8" there means the same as "-8" in the result
            ' file and leads to an update.
            CommonModule.LyRefreshIP("", "", "", "", strCheck, True)
            ReadStatus()
            If strCheck = "-8" Then
                TM_CheckStatus.Stop()
                softUpdate()
            End If
        Catch ex As Exception

        End Try
    End Sub
    '取網卡
    Private Function GetNetMac() As String
        Dim pOSInfo As CommonModule.SYSTEM_INFO = Nothing
        Dim strRtn As String = ""
        Try
            CommonModule.GetSystemInfo(pOSInfo)

            ' Returns the processor type from GetSystemInfo as text, or "" when the call fails.
            If Not (pOSInfo.dwProcessorType.ToString.Trim = "") Then
                strRtn = pOSInfo.dwProcessorType.ToString.Trim
            End If
        Catch ex As Exception
        End Try
        Return strRtn
    End Function
    ''' <summary>
    ''' Re-reads both INI files on every call, so the timer, the settings dialog and the refresh
    ''' button all show current file contents.
    ''' </summary>
    Private Sub ReadStatus()
        '取設定值
        CommonModule.gstrMac = GetNetMac()

        CommonModule.gstrPcName = My.Computer.Name

        CommonModule.gstrSysUrl = CommonModule.gobjIni.GetIniSectionKey(CommonModule.cntSetSession, "SysUrl", mstrSetPath)
        CommonModule.gstrUpID = CommonModule.gobjIni.GetIniSectionKey(CommonModule.cntSetSession, "UpDateID", mstrSetPath)
        CommonModule.gstrSec = CommonModule.gobjIni.GetIniSectionKey(CommonModule.cntSetSession, "UpDateSec", mstrSetPath)
        CommonModule.gstrCompID = CommonModule.gobjIni.GetIniSectionKey(CommonModule.cntSetSession, "CompanyID", mstrSetPath)

        CommonModule.gstrMsg = CommonModule.gobjIni.GetIniSectionKey(CommonModule.cntMsgSession, "Msg", mstrMsgPath)
        CommonModule.gstrError = CommonModule.gobjIni.GetIniSectionKey(CommonModule.cntMsgSession, "Error", mstrMsgPath)
        CommonModule.gstrUpdateTime = CommonModule.gobjIni.GetIniSectionKey(CommonModule.cntMsgSession, "UpdateTime", mstrMsgPath)
        CommonModule.gstrIP = CommonModule.gobjIni.GetIniSectionKey(CommonModule.cntMsgSession, "IPAddress", mstrMsgPath)

        txt_SysUrl.Text = CommonModule.gstrSysUrl
        txt_UpID.Text = CommonModule.gstrUpID
        txt_Mac.Text = CommonModule.gstrMac
        txt_PCName.Text = CommonModule.gstrPcName
        txt_IPAddress.Text = CommonModule.gstrIP
        Try
            ' "1900/01/01" marks a result with no real update time, and an unparsable value is
            ' caught below; both show an empty box.
            If CDate(CommonModule.gstrUpdateTime) = CDate("1900/01/01") Then
                txt_UpdateTime.Text = ""
            Else
                txt_UpdateTime.Text = CommonModule.gstrUpdateTime
            End If
        Catch ex As Exception
            txt_UpdateTime.Text = ""
        End Try

        '顯示狀態
        If CommonModule.gstrError = "0" Then
            ' Only an Error value of exactly "0" counts as success; any other text, empty
            ' included, shows the message in red.
            txt_Msg.ForeColor = Color.Blue
        Else
            txt_Msg.ForeColor = Color.Red
        End If

        ' When the message is "-8" the text box keeps its old text, because softUpdate takes over
        ' and ends the program.
        If CommonModule.gstrMsg = "-8" Then
            TM_CheckStatus.Stop()
            softUpdate()
        Else
            txt_Msg.Text = CommonModule.gstrMsg
        End If
    End Sub

    Private Sub ChangeButton()
        Try
            btn_Service.Enabled = True
            ' Set to disabled first so that refreshing the IP is allowed only in the running state
            ' set below.
            btn_RefreshIP.Enabled = False
            Select Case mintServiceStatus
                Case CommonModule.ServiceStatus.ServiceStart
                    btn_Service.Text = "停止服務"
                    btn_RefreshIP.Enabled = True
                Case CommonModule.ServiceStatus.ServiceStop
                    btn_Service.Text = "啟動服務"
                Case CommonModule.ServiceStatus.ServicePause
                    btn_Service.Text = "重開服務"
                ' Reached for ServiceError, which leaves the service button disabled until a later
                ' poll finds the service.
                Case Else
                    btn_Service.Text = "啟動服務"
                    btn_Service.Enabled = False
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckService()
        Try
            txt_Service.Text = "檢查服務狀態中..."
            ' The actual check runs on the TM_CheckService tick, so the status text changes only
            ' after the timer interval.
            TM_CheckService.Start()
        Catch ex As Exception
            txt_Service.Text = "找不到服務程式"
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same web-service URL as CheckVarToUpdate and passes it to the updater.
    ''' </summary>
    Private Sub softUpdate()
        Dim strSysUrl As String = ""

        strSysUrl = CommonModule.gstrSysUrl
        If Not strSysUrl.EndsWith("/") Then
            strSysUrl = strSysUrl & "/"
        End If
        strSysUrl = strSysUrl & CommonModule.cntWebServiceName

        If MessageBox.Show("已有新的版本，程式將執行更新，是否繼續執行？", "DorvaLia Connect", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            ' The updater is the one beside this program, whatever the current directory.
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\ZenbeMex.exe") Then
                ' Checks beside this program, not in the current directory, and exits with an
                ' error message when the updater is absent.
                Dim oProcess As New Process
                Application.Exit()
                oProcess.StartInfo.FileName = Application.StartupPath & "\ZenbeMex.exe"
                ' The updater writes into its current directory.
                oProcess.StartInfo.WorkingDirectory = Application.StartupPath
                ' ChrW(1) separates the three arguments: this program's file name, the full
                ' service URL and the company ID.
                oProcess.StartInfo.Arguments = "SyneRo.exe" & ChrW(1) & strSysUrl & ChrW(1) & CommonModule.gstrCompID
                oProcess.Start()
            Else
                MessageBox.Show("找不到更新程式 ZenbeMex.exe 請重新安裝LyBPM Connect！", "DorvaLia Connect", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Application.Exit()
            End If
        Else
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Replaces each listed file with its "LyNew-" copy, but only when both the old and the new
    ''' file exist.
    ''' </summary>
    Private Sub UpdateSpecialFile()
        Dim blnIsRunning As Boolean

        Dim strArr() As String
        Dim oProcess As Process
        Dim strPath As String
        Dim intRow As Integer

        Try
            blnIsRunning = False
            strArr = mstrSpecialNm.Split(","c)
            strPath = My.Application.Info.DirectoryPath

            ' Waits one second for each running zenbemex process found; if one is still running on
            ' the second pass, the throw leads to the failure message and exit.
            For Each oProcess In Process.GetProcesses()
                If oProcess.ProcessName.ToLower = "zenbemex" Then
                    Threading.Thread.Sleep(1000)
                    blnIsRunning = True
                End If
            Next

            If blnIsRunning Then
                For Each oProcess In Process.GetProcesses()
                    If oProcess.ProcessName.ToLower = "zenbemex" Then
                        Throw New Exception
                    End If
                Next
            End If

            '確認路徑
            If Not Strings.Right(strPath, 1) = "\" Then strPath = strPath + "\"

            For intRow = 0 To strArr.Length - 1
                If My.Computer.FileSystem.FileExists(strPath & strArr(intRow)) Then
                    ' The old file is deleted first because RenameFile would fail on an existing
                    ' target name.
                    If My.Computer.FileSystem.FileExists(strPath & "LyNew-" & strArr(intRow)) Then
                        My.Computer.FileSystem.DeleteFile(strPath & strArr(intRow))
                        My.Computer.FileSystem.RenameFile(strPath & "LyNew-" & strArr(intRow), strArr(intRow))
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("線上更新程式更新失敗，請重新啟動！", "DorvaLia Connect", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when LyCheckSoftVar answers "-4"; any other answer, or any exception,
    ''' gives False and normal startup.
    ''' </summary>
    Private Function CheckVarToUpdate() As Boolean
        Dim ws As localhost.WebService
        Dim strResult As String

        Dim strSysUrl As String = ""
        Dim blnResult As Boolean = True

        strResult = ""

        Try
            ws = New localhost.WebService
            strSysUrl = CommonModule.gstrSysUrl
            If Not strSysUrl.EndsWith("/") Then
                strSysUrl = strSysUrl & "/"
            End If
            strSysUrl = strSysUrl & CommonModule.cntWebServiceName

            Try
                ' Cleared before the call; LyCheckSoftVar's last argument is passed as Nothing.
                CommonModule.gstrIP = ""
                ws.Url = strSysUrl

                ' The soft kind and the version go in the order LyCheckSoftVar declares them.
                strResult = ws.LyCheckSoftVar(CommonModule.cntDocKey, CommonModule.gstrCompID, CommonModule.gintSoftKind, CommonModule.gstrVar, Nothing)
                If strResult <> "-4" Then
                    blnResult = False
                End If
            Catch ex As Exception
                ' A failed call counts as "no update", so an unreachable server still lets the
                ' program start.
                strResult = "-6"
                blnResult = False
            End Try
        Catch ex As Exception
            blnResult = False
        End Try

        Return blnResult
    End Function

End Class
