Imports System.Configuration.Install
''' <summary>
''' ProjectInstaller
''' </summary>
<System.ComponentModel.RunInstaller(True)> _
Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceProcessInstaller1 = New System.ServiceProcess.ServiceProcessInstaller
        Me.ServiceInstaller1 = New System.ServiceProcess.ServiceInstaller
        '
        'ServiceProcessInstaller1
        '
        Me.ServiceProcessInstaller1.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.ServiceProcessInstaller1.Password = Nothing
        Me.ServiceProcessInstaller1.Username = Nothing
        '
        'ServiceInstaller1
        '
        Me.ServiceInstaller1.DelayedAutoStart = True
        Me.ServiceInstaller1.Description = "Update Local IP to Server"
        Me.ServiceInstaller1.DisplayName = "BelvoTro"
        Me.ServiceInstaller1.ServiceName = "BelvoTro"
        Me.ServiceInstaller1.StartType = System.ServiceProcess.ServiceStartMode.Automatic
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.ServiceProcessInstaller1, Me.ServiceInstaller1})

    End Sub
    Friend WithEvents ServiceProcessInstaller1 As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents ServiceInstaller1 As System.ServiceProcess.ServiceInstaller

    Sub New()
        MyBase.New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add initialization code after the call to Initialize Component

    End Sub
    Public Overrides Sub Commit(ByVal savedState As System.Collections.IDictionary)
        ' The base commit runs first, so registry failures never undo the install.
        MyBase.Commit(savedState)

        Try
            ' Each value name is the full path of a companion program and its data RUNASADMIN, set
            ' under the current user's hive. Doubled backslashes in the "lydir" parameter are
            ' collapsed first. A missing parameter throws here, and the catch swallows it, so the
            ' install still commits without the flags.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers", IO.Path.Combine(Me.Context.Parameters("lydir").Trim.Replace("\\", "\"), "BelvoTro.exe"), "RUNASADMIN")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers", IO.Path.Combine(Me.Context.Parameters("lydir").Trim.Replace("\\", "\"), "SyneRo.exe"), "RUNASADMIN")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers", IO.Path.Combine(Me.Context.Parameters("lydir").Trim.Replace("\\", "\"), "ZenbeMex.exe"), "RUNASADMIN")
        Catch ex As Exception
        End Try
    End Sub
End Class
