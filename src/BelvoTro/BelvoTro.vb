' Runs as a Windows service that regularly calls RefreshIP on a web service and records each
' outcome in ReadResult.ref beside the executable. Settings (service URL, IDs and an interval in
' minutes) come from Setting.ref. A FileSystemWatcher rereads that file whenever it changes and
' resets the timer interval. The refresh runs once on start and again on each timer tick. A "-8"
' reply stops the timer and launches ZenbeMex.exe with the service URL and company ID. On start, a
' pending LyNew- copy of zenbemex.exe first replaces the current one, and on stop ClearIP is sent.
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class BelvoTro

    Inherits System.ServiceProcess.ServiceBase

#Region " Component Designer generated code "

    ''' <summary>
    ''' Required by the Component Designer
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'BelvoTro
        '
        Me.ServiceName = "BelvoTro"

    End Sub

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region "定義常數值"
    ''' <summary>
    ''' Appended after a "/" to SysUrl to form the endpoint: a SysUrl of "svc" becomes
    ''' "svc/WebService.asmx", and "svc/" gives the same result.
    ''' </summary>
    Const cntWebServiceName As String = "WebService.asmx"
    Const cntMsgFileName As String = "ReadResult.ref"
    Const cntSetFileName As String = "Setting.ref"
    ''' <summary>
    ''' Section names. Setting is read from Setting.ref; Message is written to ReadResult.ref and
    ''' read back for the last IP address.
    ''' </summary>
    Const cntSetSession As String = "Setting"
    Const cntMsgSession As String = "Message"
    ''' <summary>
    ''' Passed as the first argument to both RefreshIP and ClearIP.
    ''' </summary>
    Const cntDocKey As String = "8500"
    ''' <summary>
    ''' Comma-separated list for UpdateSpecialFile; with no comma it splits into the single entry
    ''' "zenbemex.exe".
    ''' </summary>
    Const mstrSpecialNm As String = "zenbemex.exe"
#End Region

#Region "定義變數"
    ''' <summary>
    ''' Sent to RefreshIP together with mintSoftKind on every call.
    ''' </summary>
    Private mstrVar As String = "2.0.0"
    Private mintSoftKind As Integer = 1
    Private mobjWatcher As FileSystemWatcher
    Private mstrMac As String = ""
    Private mstrPcName As String = ""
    Private mobjWeb As Global.BelvoTro.localhost.WebService
    Private mobjIni As New IniClass
    Private mobjTimer As New System.Timers.Timer
    Private mstrSetPath As String = ""
    Private mstrMsgPath As String = ""
    Private mstrUpID As String = ""
    Private mstrWebServiceURL As String = ""
    ''' <summary>
    ''' Interval in minutes as text. ReadSetting overwrites it before the timer is built, so this
    ''' default applies only if that read fails.
    ''' </summary>
    Private mstrSec As String = "30"
    Private mstrCompID As String = "A000"
    ''' <summary>
    ''' Not reassigned in this class, so RefreshIP, ClearIP and the UpdateTime entry always receive
    ''' this initial date.
    ''' </summary>
    Private mdteUpdate As Date = "1900/01/01"
    Private mintError As Integer = 0
    Private mstrMsg As String = ""
    ''' <summary>
    ''' Last IP address, loaded from the Message section before each refresh and written back only
    ''' when it is not blank.
    ''' </summary>
    Private mstrIP As String = ""


#End Region

#Region "定義API宣告"
    Public Declare Sub GetSystemInfo Lib "kernel32" (ByRef lpSystemInfo As SYSTEM_INFO)
#End Region

#Region "定義結構"
    ''' <summary>
    ''' Field order and sizes follow the layout GetSystemInfo fills in. The IntPtr fields take the
    ''' pointer size of the running process, so the same declaration fits both 32-bit and 64-bit
    ''' processes.
    ''' </summary>
    Public Structure SYSTEM_INFO
        ' The first four bytes are these two WORDs, in a union with the DWORD dwOemID.
        Dim wProcessorArchitecture As Int16
        Dim wReserved As Int16
        Dim dwPageSize As Integer
        Dim lpMinimumApplicationAddress As IntPtr
        Dim lpMaximumApplicationAddress As IntPtr
        Dim dwActiveProcessorMask As IntPtr
        Dim dwNumberOfProcessors As Integer
        Dim dwProcessorType As Integer
        Dim dwAllocationGranularity As Integer
        Dim wProcessorLevel As Int16
        Dim wProcessorRevision As Int16
    End Structure
#End Region


    ''' <summary>
    ''' The main entry point for the process
    ''' </summary>
    <MTAThread()> _
    <System.Diagnostics.DebuggerNonUserCode()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one NT Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New BelvoTro()}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    ''' <summary>
    ''' 服務啟動
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        Dim lstrPath As String = ""
        Dim lstrResult As String = ""
        Dim lblnFind As Boolean
        Dim lobjProcess As Process
        Try
            ' Runs before any path or setting is set up, so the executable swap does not depend on
            ' Setting.ref.
            Call UpdateSpecialFile()
            lstrPath = My.Application.Info.DirectoryPath

            If Not lstrPath.EndsWith("\") Then
                lstrPath = lstrPath + "\"
            End If
            '設定檔路徑
            mstrSetPath = lstrPath + cntSetFileName
            '紀錄檔路徑
            mstrMsgPath = lstrPath + cntMsgFileName
            '取得網卡MAC
            mstrMac = GetNetMac()
            '取得PC名稱
            mstrPcName = My.Computer.Name
            '讀取設定
            Call ReadSetting()

            mobjWatcher = New FileSystemWatcher()
            mobjWatcher.Path = My.Application.Info.DirectoryPath + "\"
            ' 增加更新事件

            AddHandler mobjWatcher.Changed, AddressOf WatcherOnChanged

            '設定監控檔案格式
            mobjWatcher.Filter = cntSetFileName
            ' 啟動監控功能.
            mobjWatcher.EnableRaisingEvents = True

            ' UpDateSec is read as minutes: "30" gives 30 * 60 * 1000 = 1,800,000 ms. An empty or
            ' non-numeric value throws here, and the service does not start.
            mobjTimer = New System.Timers.Timer(CDbl(mstrSec) * 60 * 1000)
            AddHandler mobjTimer.Elapsed, AddressOf mobjTimer_Elapsed
            mobjTimer.AutoReset = True
            mobjTimer.Enabled = True

            ' LyRefreshIP returns message text, but for a "-8" reply it falls to Case Else and
            ' returns "-8" unchanged, which is what this test matches.
            lstrResult = LyRefreshIP()
            '無關IP,是更新檔
            If lstrResult = "-8" Then
                lblnFind = False
                '檢查是否已執行中
                For Each lobjProcess In Process.GetProcesses
                    ' If a process named synero is running, the update is not started and
                    ' the timer keeps running.
                    If lobjProcess.ProcessName.ToLower() = "synero" Then
                        System.Threading.Thread.Sleep(1000)
                        lblnFind = True
                    End If
                Next
                If lblnFind = False Then
                    mobjTimer.Stop()
                    '呼叫更新檔
                    Call softUpdate()
                End If
            End If
        Catch ex As Exception
            ' The service host reports the failed start.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 停用
    ''' </summary>
    Protected Overrides Sub OnStop()
        mobjTimer.Stop()
        Dim lstrResult As String = ""
        Try
            ' The endpoint is rebuilt from mstrWebServiceURL the same way as in LyRefreshIP and
            ' softUpdate. Any failure here is swallowed, so stopping the service never fails
            ' because of this call.
            Dim lobjWS As New Global.BelvoTro.localhost.WebService
            Dim lstrUrl As String = ""
            lstrUrl = mstrWebServiceURL
            If Not lstrUrl.EndsWith("/") Then
                lstrUrl = lstrUrl + "/"
            End If
            lstrUrl = lstrUrl + cntWebServiceName
            lobjWS.Url = lstrUrl
            lstrResult = lobjWS.ClearIP(cntDocKey, mstrCompID, mstrUpID, mstrMac, mdteUpdate)
            If lstrResult = "0" Then
                mobjIni.SetIniSectionKey(cntMsgSession, "Msg", "清除IP位址更新成功！", mstrMsgPath)
                mobjIni.SetIniSectionKey(cntMsgSession, "Error", "0", mstrMsgPath)
                mobjIni.SetIniSectionKey(cntMsgSession, "UpdateTime", mdteUpdate, mstrMsgPath)
                ' Only on a "0" reply is the stored IP cleared. The next RefreshIP then sends an
                ' empty previous address.
                mobjIni.SetIniSectionKey(cntMsgSession, "IPAddress", "", mstrMsgPath)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' 暫停
    ''' </summary>
    Protected Overrides Sub OnPause()
        ' Stopping only the timer is enough to pause. The watcher keeps rereading settings while
        ' paused.
        mobjTimer.Stop()
        MyBase.OnPause()
    End Sub

    ''' <summary>
    ''' 繼續
    ''' </summary>
    Protected Overrides Sub OnContinue()
        mobjTimer.Start()
        MyBase.OnContinue()
    End Sub

    ''' <summary>
    ''' 監控檔案變動
    ''' </summary>
    Public Sub WatcherOnChanged(ByVal source As Object, ByVal e As FileSystemEventArgs)
        Try
            ' Changed can be raised several times for one save of Setting.ref, and each event
            ' rereads the whole file.
            Call ReadSetting()
            ' Stop and Start restart the countdown with the interval just read, so a change takes
            ' effect from now. A timer stopped by a pause, a tick or an update stays stopped.
            Dim lblnRunning As Boolean = mobjTimer.Enabled
            mobjTimer.Stop()
            mobjTimer.Interval = CDbl(mstrSec) * 60 * 1000
            If lblnRunning Then mobjTimer.Start()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub mobjTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Dim lstrResult As String = ""
        ' The timer is stopped for the length of the call, so a slow web request cannot overlap
        ' the next tick.
        mobjTimer.Stop()
        Try
            lstrResult = LyRefreshIP()
        Catch ex As Exception

        End Try
        ' After "-8" the timer stays stopped and the updater takes over. Any other result,
        ' including a failed call, restarts the countdown.
        If lstrResult = "-8" Then
            Call softUpdate()
        Else
            mobjTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' 讀取參數設定
    ''' </summary>
    Private Sub ReadSetting()
        ' Each key overwrites its field in turn, so an exception partway through leaves the later
        ' fields at their previous values.
        Try
            mstrWebServiceURL = mobjIni.GetIniSectionKey(cntSetSession, "SysUrl", mstrSetPath)
            mstrUpID = mobjIni.GetIniSectionKey(cntSetSession, "UpDateID", mstrSetPath)
            mstrSec = mobjIni.GetIniSectionKey(cntSetSession, "UpDateSec", mstrSetPath)
            mstrCompID = mobjIni.GetIniSectionKey(cntSetSession, "CompanyID", mstrSetPath)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' 取得網路Mac,如果取不到,則會傳回空白字串
    ''' </summary>
    Private Function GetNetMac() As String
        Dim objInfo As SYSTEM_INFO
        Dim strMac As String = ""
        Try
            GetSystemInfo(objInfo)
            If objInfo.dwProcessorType.ToString().Trim() <> "" Then
                strMac = objInfo.dwProcessorType.ToString().Trim()
            End If
        Catch ex As Exception

        End Try

        Return strMac
    End Function

    ''' <summary>
    ''' 更新IP
    ''' </summary>
    Public Function LyRefreshIP() As String
        ' strErr starts at "1" and is set to 0 only for a "0" reply. Every other code, known or
        ' not, is therefore written to the Error key as 1.
        Dim strRtn As String = ""
        Dim strMsg As String = ""
        Dim strErr As String = "1"

        Try
            Dim lobjWS As New Global.BelvoTro.localhost.WebService
            Dim lstrUrl As String = ""
            lstrUrl = mstrWebServiceURL
            If Not lstrUrl.EndsWith("/") Then
                lstrUrl = lstrUrl + "/"
            End If
            lstrUrl = lstrUrl + cntWebServiceName
            '先取原先設定檔中的IP
            Try
                mstrIP = mobjIni.GetIniSectionKey(cntMsgSession, "IPAddress", mstrMsgPath)
                lobjWS.Url = lstrUrl
                ' Parameter order matters to the service: doc key, company ID, update ID, machine
                ' value, PC name, interval, date, previous IP, version, software kind.
                strRtn = lobjWS.RefreshIP(cntDocKey, mstrCompID, mstrUpID, mstrMac, mstrPcName, mstrSec, mdteUpdate, mstrIP, mstrVar, mintSoftKind)
            Catch ex As Exception
                ' Any exception from the request, including a bad URL, becomes "-6", so the Select
                ' below records it as a connection failure.
                strRtn = "-6"
            End Try
            '寫入紀錄檔
            Select Case strRtn
                Case "0"
                    strMsg = "IP位址更新成功！"
                    strErr = 0
                Case "-1"
                    strMsg = "伺服器端找不到此識別碼！"
                Case "-2"
                    strMsg = "此識別碼已被別台電腦註冊！"
                Case "-3"
                    strMsg = "此識別碼已被停用！"
                Case "-4"
                    strMsg = "IP位址重覆！"
                Case "-5"
                    strMsg = "IP位址更新失敗！"
                Case "-6"
                    strMsg = "連線失敗！"
                Case "-7"
                    strMsg = "此主機 BPM 版本不支援 DorvaLia BelvoTroor 功能!"
                Case "-9"
                    strMsg = "公司代碼輸入錯誤!"
                Case Else
                    ' Unlisted codes such as "-8" are stored and returned as the raw code. Callers
                    ' rely on this to detect an update.
                    strMsg = strRtn
            End Select

            mobjIni.SetIniSectionKey(cntMsgSession, "Msg", strMsg, mstrMsgPath)
            mobjIni.SetIniSectionKey(cntMsgSession, "Error", strErr, mstrMsgPath)
            mobjIni.SetIniSectionKey(cntMsgSession, "UpdateTime", mdteUpdate, mstrMsgPath)
            If mstrIP.Trim() <> "" Then
                mobjIni.SetIniSectionKey(cntMsgSession, "IPAddress", mstrIP, mstrMsgPath)
            End If

        Catch ex As Exception
            ' An exception while building the request or writing the Message section returns its
            ' message text. That can never equal "-8", so no update starts.
            strMsg = ex.Message
        End Try
        Return strMsg
    End Function

    ''' <summary>
    ''' 軟體更新
    ''' </summary>
    Private Sub softUpdate()
        Dim lstrUrl As String = ""
        Dim lstrExe As String = ""
        Try

            lstrUrl = mstrWebServiceURL
            If Not lstrUrl.EndsWith("/") Then
                lstrUrl = lstrUrl + "/"
            End If
            lstrUrl = lstrUrl + cntWebServiceName
            lstrExe = My.Application.Info.DirectoryPath + "\ZenbeMex.exe"
            ' If the updater executable is missing, nothing is launched. The timer stays stopped,
            ' because callers stop it before calling this method.
            If My.Computer.FileSystem.FileExists(lstrExe) Then
                Dim objProcess As New Process
                objProcess.StartInfo.FileName = lstrExe
                ' The updater writes into its current directory.
                objProcess.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
                ' Arguments are the endpoint and the company ID, each preceded by Chr(1), for
                ' example Chr(1) + "svc/WebService.asmx" + Chr(1) + "A000".
                objProcess.StartInfo.Arguments = Chr(1) + lstrUrl + Chr(1) + mstrCompID
                objProcess.Start()
                ' Dispose releases only this Process object's handle; the launched updater keeps
                ' running.
                objProcess.Dispose()

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' 更新特定檔案
    ''' </summary>
    Private Sub UpdateSpecialFile()
        Try
            Dim lblnFound As Boolean = False
            Dim lobjProcess As Process
            Dim lstrSpecialNm() As String = mstrSpecialNm.Split(","c)
            Dim lstrPath As String
            Dim i As Integer
            lstrPath = My.Application.Info.DirectoryPath
            '檢查是否已執行中
            For Each lobjProcess In Process.GetProcesses
                If lobjProcess.ProcessName.ToLower() = "zenbemex" Then
                    ' Waits one second for each matching process, then checks again below, giving
                    ' the updater a short chance to exit.
                    System.Threading.Thread.Sleep(1000)
                    lblnFound = True
                End If
            Next

            If lblnFound Then
                For Each lobjProcess In Process.GetProcesses
                    If lobjProcess.ProcessName.ToLower() = "zenbemex" Then
                        ' The throw lands in this method's own Catch. If zenbemex is still
                        ' running, the file swap is skipped and OnStart continues.
                        Throw New Exception
                    End If
                Next
            End If

            If Right(lstrPath, 1) <> "\" Then
                lstrPath = lstrPath + "\"
            End If

            For i = 0 To lstrSpecialNm.Length - 1
                If My.Computer.FileSystem.FileExists(lstrPath + lstrSpecialNm(i)) Then
                    ' The swap happens only when both the current file and its LyNew- copy exist.
                    ' For zenbemex.exe, LyNew-zenbemex.exe is renamed into place after the old
                    ' file is deleted.
                    If My.Computer.FileSystem.FileExists(lstrPath + "LyNew-" + lstrSpecialNm(i)) Then
                        My.Computer.FileSystem.DeleteFile(lstrPath + lstrSpecialNm(i))
                        My.Computer.FileSystem.RenameFile(lstrPath + "LyNew-" + lstrSpecialNm(i), lstrSpecialNm(i))
                    End If
                End If
            Next

        Catch ex As Exception

        End Try


    End Sub
End Class
