''' <summary>
''' Starts three web service stand-ins for the whole run: Current (client version 2.0.0, update
''' files), Newer (version 2.1.0, no update files) and NewerWithFiles (version 2.1.0, update files),
''' and stops what the tests left running.
''' </summary>
<SetUpFixture()>
Public Class Suite
    Public Const Current As String = "http://127.0.0.1:8731/BPM"
    Public Const Newer As String = "http://127.0.0.1:8732/BPM/"
    Public Const NewerWithFiles As String = "http://127.0.0.1:8733/BPM"
    Private mobjServers As New List(Of Process)

    <OneTimeSetUp()>
    Public Sub StartServers()
        Environment.CurrentDirectory = Folder
        mobjServers.Add(StartServer(8731, "current.data"))
        mobjServers.Add(StartServer(8732, "newer.data"))
        mobjServers.Add(StartServer(8733, "newerwithfiles.data"))
    End Sub

    <OneTimeTearDown()>
    Public Sub StopServers()
        StopService()
        For Each lobjServer As Process In mobjServers
            lobjServer.Kill()
        Next
    End Sub

    Private Function StartServer(ByVal intPort As Integer, ByVal strData As String) As Process
        Dim lobjServer As Process = Process.Start(New ProcessStartInfo("mono", String.Format("WebServiceStub.exe {0} data/{1}", intPort, strData)) With {.UseShellExecute = False})
        WaitFor(Function()
                    Try
                        Using lobjClient As New Net.Sockets.TcpClient("127.0.0.1", intPort)
                            Return True
                        End Using
                    Catch ex As Net.Sockets.SocketException
                        Return False
                    End Try
                End Function, 20)
        Return lobjServer
    End Function
End Class

Public Module Helpers
    ''' <summary>The tests' folder, which holds the programs as an installed folder does.</summary>
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    Public Sub WriteSetting(ByVal strUrl As String, ByVal strID As String, Optional ByVal strMinutes As String = "30", Optional ByVal strCompany As String = "A000")
        File.WriteAllText(Path.Combine(Folder, "Setting.ref"), String.Format("[Setting]{4}SysUrl={0}{4}UpDateID={1}{4}UpDateSec={2}{4}CompanyID={3}{4}", strUrl, strID, strMinutes, strCompany, vbLf))
    End Sub

    Public Sub WriteResult(ByVal strMsg As String, Optional ByVal strError As String = "0", Optional ByVal strIP As String = "127.0.0.1", Optional ByVal strTime As String = "12/15/2026 10:00:00")
        File.WriteAllText(Path.Combine(Folder, "ReadResult.ref"), String.Format("[Message]{4}Msg={0}{4}Error={1}{4}UpdateTime={2}{4}IPAddress={3}{4}", strMsg, strError, strTime, strIP, vbLf))
    End Sub

    ''' <summary>A key's value in one of the .ref files of the folder, "" when missing.</summary>
    Public Function ReadKey(ByVal strFile As String, ByVal strKey As String) As String
        Dim lstrPath As String = Path.Combine(Folder, strFile)
        If Not File.Exists(lstrPath) Then Return ""
        For Each lstrLine As String In File.ReadAllLines(lstrPath)
            If lstrLine.StartsWith(strKey & "=") Then Return lstrLine.Substring(strKey.Length + 1)
        Next
        Return ""
    End Function

    ''' <summary>Keeps the forms running until the condition holds; false when it did not in time.</summary>
    Public Function WaitFor(ByVal objCondition As Func(Of Boolean), Optional ByVal intSeconds As Integer = 15) As Boolean
        Dim ldteEnd As Date = Now.AddSeconds(intSeconds)
        Do
            If objCondition() Then Return True
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop While Now < ldteEnd
        Return objCondition()
    End Function

    ''' <summary>
    ''' Runs the action, then keeps the forms running until the condition holds, answering every
    ''' message box shown meanwhile; returns the message boxes' texts.
    ''' </summary>
    Public Function Answering(ByVal objAction As Action, ByVal objUntil As Func(Of Boolean), Optional ByVal objAnswer As DialogResult = DialogResult.OK) As List(Of String)
        Dim lobjTexts As New List(Of String)
        Dim lobjAnswered As New HashSet(Of Form)
        Dim lobjTimer As New Timer With {.Interval = 100}
        AddHandler lobjTimer.Tick, Sub()
                                       For Each lobjForm As Form In Application.OpenForms
                                           If lobjForm.GetType().Name = "MessageBoxForm" AndAlso lobjAnswered.Add(lobjForm) Then
                                               lobjTexts.Add(CStr(lobjForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(lobjForm)))
                                               lobjForm.DialogResult = objAnswer
                                               Exit For
                                           End If
                                       Next
                                   End Sub
        lobjTimer.Start()
        Try
            objAction()
            WaitFor(objUntil)
        Finally
            lobjTimer.Dispose()
        End Try
        Return lobjTexts
    End Function

    ''' <summary>The service control stand-in's controller of BelvoTro, as SyneRo and ZenbeMex use it.</summary>
    Public Function Service() As Object
        Return Activator.CreateInstance(Type.GetType("System.ServiceProcess.ServiceController, ServiceControllerStub"), "BelvoTro")
    End Function

    Public Sub StopService()
        If Service().Status.ToString() = "Running" Then Service().Stop()
    End Sub

    ''' <summary>
    ''' The command-line arguments after strName.exe of each running program of that name. The
    ''' process name is not used: Mono names "mono dir\ZenbeMex.exe" after the whole path.
    ''' </summary>
    Public Function Arguments(ByVal strName As String) As Dictionary(Of Process, String)
        Dim lobjArgs As New Dictionary(Of Process, String)
        For Each lobjProcess As Process In Process.GetProcesses()
            Try
                Dim lstrLine() As String = File.ReadAllText("/proc/" & lobjProcess.Id & "/cmdline").TrimEnd(ChrW(0)).Split(ChrW(0))
                Dim lintExe As Integer = Array.FindIndex(lstrLine, Function(s) s.EndsWith(strName & ".exe", StringComparison.OrdinalIgnoreCase))
                If lintExe > 0 Then lobjArgs.Add(lobjProcess, String.Join(" ", lstrLine, lintExe + 1, lstrLine.Length - lintExe - 1))
            Catch ex As IOException
            End Try
        Next
        Return lobjArgs
    End Function

    Public Sub Kill(ByVal strName As String)
        For Each lobjProcess As Process In Arguments(strName).Keys
            lobjProcess.Kill()
            lobjProcess.WaitForExit()
        Next
    End Sub

    Public Function Field(ByVal objOwner As Object, ByVal strName As String, Optional ByVal objType As Type = Nothing) As Object
        Return If(objType, objOwner.GetType()).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objOwner)
    End Function

    Public Sub SetField(ByVal objOwner As Object, ByVal strName As String, ByVal objValue As Object)
        objOwner.GetType().GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(objOwner, objValue)
    End Sub
End Module
