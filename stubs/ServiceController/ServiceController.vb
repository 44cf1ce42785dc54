''' <summary>
''' Stand-in for the Windows service control manager, which Linux does not have (Mono's own
''' ServiceController throws NotImplementedException there). SyneRo and ZenbeMex reference it in
''' place of System.ServiceProcess. The service named N is N.exe in the current directory (not
''' installed where there is none), hosted by Mono's mono-service with the lock file N.lock there, as
''' the README starts it. The programs run in their folder, and mono-service's -d: makes it the
''' service's; the application base does not serve: a program started by a Windows path
''' (dir\ZenbeMex.exe, as BelvoTro starts it) gets the folder above.
''' </summary>
Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController
        Inherits ComponentModel.Component
        Private ReadOnly mstrName As String
        Private ReadOnly mstrFolder As String = Directory.GetCurrentDirectory()

        Public Sub New(ByVal name As String)
            mstrName = name
        End Sub

        Private ReadOnly Property LockFile As String
            Get
                Return Path.Combine(mstrFolder, mstrName & ".lock")
            End Get
        End Property

        ''' <summary>The process named in the lock file while it lives, else Nothing.</summary>
        Private Function Host() As Process
            Try
                Dim lobjProcess As Process = Process.GetProcessById(CInt(File.ReadAllText(LockFile).Trim()))
                If Not lobjProcess.HasExited Then Return lobjProcess
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        ''' <summary>Throws, as the service control manager does, for a service that is not installed.</summary>
        Private Sub CheckInstalled()
            If Not File.Exists(Path.Combine(mstrFolder, mstrName & ".exe")) Then Throw New InvalidOperationException(mstrName & " is not installed.")
        End Sub

        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                CheckInstalled()
                Return If(Host() Is Nothing, ServiceControllerStatus.Stopped, ServiceControllerStatus.Running)
            End Get
        End Property

        ''' <summary>
        ''' Starts the service and returns once its host has written the lock file, or has ended on a
        ''' failed start, as the service control manager returns with the service start pending; the
        ''' callers poll Status. The host stays in the foreground (--debug) so that its end is seen.
        ''' </summary>
        Public Sub Start()
            CheckInstalled()
            ' mono-service does not start while the lock file of an ended host is left.
            If Host() Is Nothing Then File.Delete(LockFile)
            Await(True, Process.Start(New ProcessStartInfo("mono-service", String.Format("--debug -l:""{0}"" -d:""{1}"" {2}.exe", LockFile, mstrFolder, mstrName)) With {.UseShellExecute = False}))
        End Sub

        ''' <summary>mono-service runs OnStop on SIGTERM; this returns once the service has ended.</summary>
        Public Sub [Stop]()
            Signal("TERM")
            Await(False)
        End Sub

        ''' <summary>Waits up to 30 s until the host runs, or has ended.</summary>
        Private Sub Await(ByVal blnRunning As Boolean, Optional ByVal objStarted As Process = Nothing)
            For i As Integer = 1 To 300
                If (Host() IsNot Nothing) = blnRunning OrElse (objStarted IsNot Nothing AndAlso objStarted.HasExited) Then Exit For
                Threading.Thread.Sleep(100)
            Next
        End Sub

        ''' <summary>mono-service resumes a paused service on SIGUSR2.</summary>
        Public Sub [Continue]()
            Signal("USR2")
        End Sub

        ''' <summary>Sends the signal to the running host; throws when the service is not running.</summary>
        Private Sub Signal(ByVal strSignal As String)
            Dim lobjHost As Process = Host()
            If lobjHost Is Nothing Then Throw New InvalidOperationException(mstrName & " is not running.")
            Process.Start(New ProcessStartInfo("kill", "-" & strSignal & " " & lobjHost.Id) With {.UseShellExecute = False}).WaitForExit()
        End Sub
    End Class
End Namespace
