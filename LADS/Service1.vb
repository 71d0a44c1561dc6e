Option Strict Off
Imports System
Imports Microsoft.Win32
Imports System.Reflection


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class Service1
    Inherits System.ServiceProcess.ServiceBase

#Region " Component Designer generated code "

    'Service1 overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer 
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer. 
    ' Do not modify it using the code editor.
    Friend WithEvents tmrStartProcess As System.Timers.Timer
	
	<MTAThread()> Shared Sub Main()
		Dim ServicesToRun() As System.ServiceProcess.ServiceBase
		
		' More than one NT Service may run within the same process. To add
		' another service to this process, change the following line to
		' create a second service object. For example,
		'
		'   ServicesToRun = New System.ServiceProcess.ServiceBase () {New Service1, New MySecondUserService}
		'
		ServicesToRun = New System.ServiceProcess.ServiceBase() {New Service1}
		
		System.ServiceProcess.ServiceBase.Run(ServicesToRun)
	End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tmrStartProcess = New System.Timers.Timer
        CType(Me.tmrStartProcess,System.ComponentModel.ISupportInitialize).BeginInit
        '
        'tmrStartProcess
        '
        Me.tmrStartProcess.Enabled = false
        '
        'Service1
        '
        Me.ServiceName = "LADS"
        CType(Me.tmrStartProcess,System.ComponentModel.ISupportInitialize).EndInit

    End Sub

#End Region

    Private Core As New CoreLADS.CoreLADS

    Private HasWaited As Boolean = False
    Private elapsedCount As Integer = 0
    Dim RestartTimer As New Timers.Timer

    Dim TimerSpan As Int64

    Protected Overrides Sub OnStart(ByVal args() As String)
        ' Add code here to start your service. This method should set things
        ' in motion so your service can do its work.

        Try
            ' Errors are logged rather than thrown, so OnStart still goes on to set up the restart
            ' timer.
            Core.StartMonitor(True)
            CoreLADS.Tracer.Trace("LADS started. Version:" & Assembly.GetExecutingAssembly.GetName.Version.ToString, True, "", False)
        Catch ex As Exception
            CoreLADS.Tracer.Trace("Error starting service " & ex.Message, True, "", False)
        End Try

        ' This block is outside the Try, so a missing or unparsable RestartService, TimerWait or
        ' RestartInterval setting makes OnStart throw.
        If Convert.ToBoolean(System.Configuration.ConfigurationManager.AppSettings.Item("RestartService").ToString) Then


            ' Any TimerWait value other than "minutes", in any case, means hours. A
            ' RestartInterval of 1.5 in minutes gives 90000 ms, and 2 in hours gives 7200000 ms.
            If System.Configuration.ConfigurationManager.AppSettings.Item("TimerWait").ToLower = "minutes" Then
                TimerSpan = CLng(TimeSpan.FromMinutes(Convert.ToDouble(System.Configuration.ConfigurationManager.AppSettings.Item("RestartInterval").ToString)).TotalMilliseconds)
            Else
                TimerSpan = CLng(TimeSpan.FromHours(Convert.ToDouble(System.Configuration.ConfigurationManager.AppSettings.Item("RestartInterval").ToString)).TotalMilliseconds)
            End If

            Try
                CoreLADS.Tracer.Trace("Service is currently " & Core.CurrentStatus.ToString, True, "", False)
            Catch ex As Exception
                CoreLADS.Tracer.Trace("Couldn't receive service status ", True, "", False)
            End Try


            ' The interval must be above zero, so a RestartInterval of 0 throws here.
            RestartTimer.Interval = TimerSpan

            AddHandler RestartTimer.Elapsed, AddressOf RestartTimer_Elapsed

            RestartTimer.Start()

        End If

    End Sub

    Private Sub RestartTimer_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs)
        ' The timer repeats by default, so it is stopped first. It runs again only through the
        ' busy branch below.
        RestartTimer.Stop()

        CoreLADS.Tracer.Trace("Restarting starting service", True, "", False)
        Try

            If Not Core.CurrentStatus.ToLower = "idle" Then
                CoreLADS.Tracer.Trace("Can't restart service as system is currently " & Core.CurrentStatus, True, "", False)


                ' While the engine is busy, retry after 2 minutes, which is 120000 ms.
                TimerSpan = CLng(TimeSpan.FromMinutes(2).TotalMilliseconds)

                RestartTimer.Interval = TimerSpan

                RestartTimer.Start()

            Else
                CoreLADS.Tracer.Trace("Restarting service as system is currently " & Core.CurrentStatus, True, "", False)
                ' Start throws if this service is not installed or is already running, and the
                ' Catch below logs it.
                Using service As New System.ServiceProcess.ServiceController("QUARORO-LADS BC Restarter")
                    service.Start()
                End Using
            End If


        Catch ex As Exception
            CoreLADS.Tracer.Trace(ex.Message, True, "", False)
        End Try
    End Sub

    Protected Overrides Sub OnStop()
        ' Add code here to perform any tear-down necessary to stop your service.
        Core.StopMonitor()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub



    ''' <summary>
    ''' OnStart starts the monitor, so this timer is left disabled: started as well, it ran
    ''' StartMonitor a second time, doubling every watcher and timer handler.
    ''' </summary>
    Private Sub tmrStartProcess_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrStartProcess.Elapsed
        tmrStartProcess.Stop()

        elapsedCount += 1

        If elapsedCount >= 2 Then
            HasWaited = True
        End If

        If Me.HasWaited Then

            tmrStartProcess.Stop()

            'start monitor
            Core.StartMonitor(True)
        Else
            tmrStartProcess.Start()
        End If
    End Sub
End Class
