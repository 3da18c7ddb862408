' Controls one Windows service by name. The user types or picks a service, and the form starts,
' stops or restarts it, shows its status in a colored label along with its display name, and lists
' either all services or the chosen service's dependencies. The name in txtService is the state
' shared by the start, stop, restart, status and dependency methods. It is written to the per-user
' VB settings after each start, stop or successful status check, and reloaded on startup. A 2.5 s
' timer calls CheckStatus so the label follows changes made elsewhere, and minimizing hides the
' form behind a tray icon that restores it when clicked.
Imports System.ServiceProcess
Imports System.Configuration.Install
Imports System.Timers

Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The interval is 2500 ms, and the timer does not run until QuickCheckStatus sets Enabled.
    ''' </summary>
    Dim t As New System.Timers.Timer(2500)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The saved name is loaded first so the checks below use it; with no saved setting GetSetting
    ''' returns an empty string and CheckStatus shows "No Service Entered".
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Get Last Service
        GetServiceName()
        'Setup Icon and hide
        NotifyIcon1.Icon = Me.Icon
        ' The icon stays hidden until SendToTray shows it on minimize.
        NotifyIcon1.Visible = False
        NotifyIcon1.Text = ""
        'List Services and Last Service Name
        ListServices()
        CheckStatus()
        QuickCheckStatus()
        'Timer setup - check status of services every 2.5s
        t.SynchronizingObject = Me
        ' With SynchronizingObject set to the form, Elapsed runs on the UI thread, so TimerFired
        ' can update controls directly.
        AddHandler t.Elapsed, AddressOf TimerFired
    End Sub

    ''' <summary>
    ''' Each tick runs the full check, which also rewrites the saved name and refreshes the display
    ''' name.
    ''' </summary>
    Sub TimerFired(ByVal sender As Object, ByVal e As ElapsedEventArgs)
        CheckStatus()
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Call StartService()
    End Sub

    Sub StartService()
        ' Text made only of spaces passes this test, trims to an empty name, and the ServiceName
        ' setter's exception lands in the Catch as "Error".
        If txtService.Text <> "" Then
            lblStatus.Text = ""
            Try
                Dim oService As System.ServiceProcess.ServiceController
                oService = New System.ServiceProcess.ServiceController()
                'get service name and remove spaces
                oService.ServiceName = Trim(txtService.Text)
                ' Reading Status queries the service manager; a name that matches no installed
                ' service throws and shows "Error".
                Select Case oService.Status
                    Case ServiceProcess.ServiceControllerStatus.Stopped
                        'if service is stopped start it
                        oService.Start()
                        ' Start returns once the request is sent, not when the service is up; the
                        ' label cleared above stays blank until the next timer tick fills it in,
                        ' at most 2.5 s later.
                        SaveServiceName()
                    ' Any state other than Stopped, including paused or pending states, is
                    ' reported as "Service Running".
                    Case Else
                        'if service is running inform user
                        lblStatus.Text = "Service Running"
                End Select
                oService.Close()
            Catch
                'catch any errors
                lblStatus.Text = "Error"
            End Try
        Else
            'catch zero length input
            lblStatus.Text = "No Service Entered"
        End If
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Call StopService()
    End Sub

    Sub StopService()
        If txtService.Text <> "" Then
            lblStatus.Text = ""
            Try
                Dim oService As System.ServiceProcess.ServiceController
                oService = New System.ServiceProcess.ServiceController()
                'get service and remove spaces
                oService.ServiceName = Trim(txtService.Text)
                Select Case oService.Status
                    Case ServiceProcess.ServiceControllerStatus.Running
                        'If service is running stop it
                        oService.Stop()
                        SaveServiceName()
                    ' Any state other than Running, including paused or a pending start, is
                    ' reported as "Service Already Stopped".
                    Case Else
                        'if service is stopped inform user
                        lblStatus.Text = "Service Already Stopped"
                End Select
                oService.Close()
            Catch
                'catch any errors
                lblStatus.Text = "Error"
            End Try
        Else
            'catch zero length input
            lblStatus.Text = "No Service Entered"
        End If

    End Sub

    ''' <summary>
    ''' Colors the label the same way as CheckStatus, but with no empty-name test, no save and no
    ''' display name; any failure is swallowed, so the label keeps its previous text.
    ''' </summary>
    Sub QuickCheckStatus()
        t.Enabled = True
        Try
            Dim oService As New ServiceController()
            'get service and remove spaces
            oService.ServiceName = Trim(txtService.Text)
            'get current long service status
            lblStatus.Text = oService.Status.ToString

            ' The text is the ServiceControllerStatus enum name, so Stopped is red, Running is
            ' green and states such as "Paused" or "StartPending" are black.
            Select Case lblStatus.Text
                Case "Stopped"
                    lblStatus.ForeColor = Color.Red
                Case "Running"
                    lblStatus.ForeColor = Color.Green
                Case Else
                    lblStatus.ForeColor = Color.Black
            End Select
            oService.Close()
        Catch
        End Try
    End Sub

    Sub CheckStatus()
        If txtService.Text <> "" Then
            lblStatus.Text = ""
            Try
                Dim oService As New ServiceController()
                'get service and remove spaces
                oService.ServiceName = Trim(txtService.Text)
                lblStatus.Text = oService.Status.ToString()

                Select Case lblStatus.Text
                    Case "Stopped"
                        lblStatus.ForeColor = Color.Red
                    Case "Running"
                        lblStatus.ForeColor = Color.Green
                    Case Else
                        lblStatus.ForeColor = Color.Black
                End Select

                ' This runs on every successful check, so each timer tick rewrites the stored
                ' setting.
                SaveServiceName()

                Dim ServiceDisplayName As String = oService.DisplayName
                ToolTip1.SetToolTip(lblDisplayName, ServiceDisplayName)
                ' Names of up to 66 characters show whole; an 80-character name shows its first 66
                ' plus "...", 69 characters in all, while the tooltip always holds the full name.
                If Len(ServiceDisplayName) <= 66 Then
                    lblDisplayName.Text = ServiceDisplayName
                Else
                    lblDisplayName.Text = Strings.Left(ServiceDisplayName, 66) + "..."
                End If

                oService.Close()
            Catch
                ' lblDisplayName is not touched here, so after a failure it can still show the
                ' previous service's name.
                lblStatus.Text = "Error"
            End Try
        Else
            lblStatus.Text = "No Service Entered"
        End If
    End Sub

    Sub SaveServiceName()
        ' GetServiceName reads the same application, section and key, so the three strings must
        ' stay identical in both methods.
        SaveSetting("Services", "Settings", "ServiceName", txtService.Text)
    End Sub

    Sub GetServiceName()
        txtService.Text = GetSetting("Services", "Settings", "ServiceName")
    End Sub

    Sub ShowFormIcon()
        Me.Show()
        NotifyIcon1.Visible = False
        ' Setting Normal raises Resize, but SendToTray acts only on Minimized, so the form stays
        ' shown.
        WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Resize fires for every size change; only a minimize hides the form and shows the tray icon.
    ''' </summary>
    Sub SendToTray()
        'Define form states for resize event
        If WindowState = FormWindowState.Minimized Then
            'Set tray stuff
            NotifyIcon1.Visible = True
            'Hide Form
            Me.Hide()
        End If
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call SendToTray()
    End Sub

    Sub ListServices()
        Dim I As Integer
        ' Re-enables the list after a dependency view with no entries disabled it.
        lstServices.Enabled = True
        ' Short service names are listed, which are what ServiceController expects, rather than
        ' display names.
        Dim MyServices() As System.ServiceProcess.ServiceController = System.ServiceProcess.ServiceController.GetServices()
        lstServices.Items.Clear()
        For I = 0 To MyServices.Length - 1
            lstServices.Items.Add(MyServices(I).ServiceName)
        Next
    End Sub

    Private Sub lstServices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstServices.SelectedIndexChanged
        ' Picking an item makes it the current service and checks it at once; the placeholder
        ' messages cannot be picked because the list is disabled while they show.
        txtService.Text = lstServices.SelectedItem
        Call CheckStatus()
    End Sub

    Private Sub NotifyIcon1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Click
        Call ShowFormIcon()
    End Sub

    Sub ShowAboutBox()
        Try
            Dim aboutbox As New about
            ' Shown modally with this form as owner.
            aboutbox.ShowDialog(Me)
        Catch
            lblStatus.Text = "Error opening form"
        End Try
    End Sub

    Sub RestartService()
        Try
            ' StopService reports its own failures in lblStatus and does not throw here; an
            ' unknown name fails again on the controller below.
            StopService()

            Dim oService As New ServiceController()
            oService.ServiceName = Trim(txtService.Text)
            ' Blocks the UI thread for up to 30 s until the service reports Stopped. A service
            ' that was already stopped passes straight through, so Restart also starts a stopped
            ' service; one that does not stop in time (paused, say) shows "Error".
            oService.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
            ' StartService opens its own controller and starts the service only if it now reads
            ' Stopped.
            StartService()
            oService.Close()
        Catch
            lblStatus.Text = "Error"
        End Try
    End Sub

    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestart.Click
        Call RestartService()
    End Sub

    ''' <summary>
    ''' The click has already raised SelectedIndexChanged, so txtService holds the clicked service;
    ''' the list is then replaced by what that service depends on.
    ''' </summary>
    Private Sub lstServices_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstServices.DoubleClick
        Call SetButtonsColor()
        Call ServicesDependedOn()
        btnShowDependsOn.ForeColor = Color.Navy
    End Sub

    Sub ServicesDependedOn()
        lstServices.Enabled = True

        Try
            ' The name is used untrimmed here, unlike the start, stop and status methods.
            Dim c As New ServiceController(txtService.Text)
            Dim sc As ServiceController()
            Dim s As ServiceController
            sc = c.ServicesDependedOn
            lstServices.Items.Clear()
            ' When there are no entries, a message is shown and the list is disabled so the
            ' message can never become the service name.
            If sc.Length() = 0 Then
                lstServices.Items.Add("This service has no dependencies")
                lstServices.Enabled = False
            Else
                For Each s In sc
                    lstServices.Items.Add(s.ServiceName)
                    ' Each returned controller is closed once its name has been read.
                    s.Close()
                Next
            End If
            c.Close()
        Catch
            lblStatus.Text = "Error"
        End Try
    End Sub

    ''' <summary>
    ''' Lists the services that depend on the current one, using the same placeholder and disabling
    ''' rules as ServicesDependedOn.
    ''' </summary>
    Sub DependentServices()

        lstServices.Enabled = True

        Try
            Dim c As New ServiceController(txtService.Text)
            Dim sc As ServiceController()
            Dim s As ServiceController
            sc = c.DependentServices
            lstServices.Items.Clear()
            If sc.Length() = 0 Then
                lstServices.Items.Add("No Services Depend on this Service")
                lstServices.Enabled = False
            Else
                For Each s In sc
                    lstServices.Items.Add(s.ServiceName)
                    s.Close()
                Next
            End If
            c.Close()
        Catch
            lblStatus.Text = "Error"
        End Try
    End Sub

    Private Sub btnViewList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewList.Click
        Call SetButtonsColor()
        Call ListServices()
    End Sub

    ''' <summary>
    ''' Resets all three buttons; each caller then marks its own view Navy.
    ''' </summary>
    Sub SetButtonsColor()
        btnShowDependsOn.ForeColor = Color.Black
        btnShowDependentServices.ForeColor = Color.Black
        btnViewList.ForeColor = Color.Black
    End Sub

    Private Sub btnShowDependsOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowDependsOn.Click
        Call SetButtonsColor()
        Call ServicesDependedOn()
        btnShowDependsOn.ForeColor = Color.Navy
    End Sub

    Private Sub btnShowDependentServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowDependentServices.Click
        Call SetButtonsColor()
        Call DependentServices()
        btnShowDependentServices.ForeColor = Color.Navy

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Call ShowAboutBox()
    End Sub

End Class
