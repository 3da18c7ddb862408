''' <summary>
''' The window's jobs, through a real Form1 on a service table that each test writes anew.
''' Needs a display with a window manager (.ci/run starts Xvfb and openbox).
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own temporary table, and
    ''' Dispose deletes it afterwards.
    ''' </summary>
    Dim table As String = Path.GetTempFileName()
    ''' <summary>
    ''' Every form NewForm creates is kept here so Dispose can free it, including the second form in
    ''' the test on remembering the last service.
    ''' </summary>
    Dim forms As New List(Of Form1)

    Public Sub New()
        ' Five rows cover the needed cases: Spooler needs two services, RPCSS and HTTP need none,
        ' BITS is Paused and names its dependency in lower case, and Long has an 80-character
        ' display name.
        File.WriteAllLines(table, {
            "Spooler|Print Spooler|Running|RPCSS,HTTP",
            "RPCSS|Remote Procedure Call (RPC)|Running|",
            "HTTP|HTTP Service|Stopped|",
            "BITS|Background Intelligent Transfer Service|Paused|rpcss",
            "Long|" & New String("x"c, 80) & "|Stopped|"})
        ' The stub reads SERVICES_FILE on every call, so every ServiceController the form makes
        ' uses this table; the variable is process-wide, so each constructor points it at that
        ' test's new file.
        Environment.SetEnvironmentVariable("SERVICES_FILE", table)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form1 In forms
            f.Dispose()
        Next
        File.Delete(table)
    End Sub

    ' A shown Form1, with the last service set first where one is given.
    Function NewForm(Optional ByVal lastService As String = Nothing) As Form1
        ' Passing Nothing leaves the saved value from an earlier form in place, which is how the
        ' remembering test sees what its first form stored.
        If lastService IsNot Nothing Then SaveSetting("Services", "Settings", "ServiceName", lastService)
        Dim f As New Form1
        forms.Add(f)
        f.Show()
        ' Pending window messages are handled before the test reads any control.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Polls for up to 5 seconds, pumping messages every 50 ms so the form's timer and its
    ''' window-state handling can run on this thread; the last call still passes if the condition
    ''' became true just as time ran out.
    ''' </summary>
    Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(5)
        Do Until condition() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return condition()
    End Function

    Function StateOf(ByVal name As String) As String
        ' Reads the state field straight from the file rather than through the form; the prefix
        ' match is case-sensitive, and Single throws unless exactly one row matches.
        Return File.ReadAllLines(table).Single(Function(l) l.StartsWith(name & "|")).Split("|"c)(2)
    End Function

    Function Items(ByVal f As Form1) As String()
        Return f.lstServices.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Sub StartOpensWindowWithServicesAndLastService()
        Dim f As Form1 = NewForm("Spooler")
        Assert.Equal("Service Manager", f.Text)
        ' The expected order is file order, because GetServices returns the table's rows as they
        ' are written.
        Assert.Equal({"Spooler", "RPCSS", "HTTP", "BITS", "Long"}, Items(f))
        Assert.Equal("Spooler", f.txtService.Text)
        Assert.Equal("Running", f.lblStatus.Text)
        Assert.Equal(Color.Green, f.lblStatus.ForeColor)
        Assert.Equal("Print Spooler", f.lblDisplayName.Text)
    End Sub

    <Fact>
    Sub StartButtonStartsStoppedService()
        ' Lower-case http still finds the HTTP row because the stub compares names ignoring case.
        Dim f As Form1 = NewForm("http")
        f.btnStart.PerformClick()
        Assert.Equal("Running", StateOf("HTTP"))
    End Sub

    <Fact>
    Sub StopButtonStopsRunningService()
        Dim f As Form1 = NewForm("Spooler")
        f.btnStop.PerformClick()
        Assert.Equal("Stopped", StateOf("Spooler"))
    End Sub

    <Fact>
    Sub RestartButtonStopsThenStartsService()
        Dim f As Form1 = NewForm("HTTP")
        f.btnRestart.PerformClick()
        Assert.Equal("Running", StateOf("HTTP"))
        Assert.Equal("", f.lblStatus.Text)
        ' A paused service never stops: the wait gives up after 30 s instead of freezing the window.
        f.txtService.Text = "BITS"
        f.btnRestart.PerformClick()
        Assert.Equal("Error", f.lblStatus.Text)
        ' Paused must survive here: had the form called Stop, the stub would have written Stopped
        ' at once.
        Assert.Equal("Paused", StateOf("BITS"))
    End Sub

    <Fact>
    Sub TimerShowsStatusChangedFromOutside()
        Dim f As Form1 = NewForm("HTTP")
        Assert.Equal(Color.Red, f.lblStatus.ForeColor)
        ' Changes the row behind the form's back; only a periodic re-read can show this, and the
        ' stub reads the file on every Status get.
        File.WriteAllText(table, File.ReadAllText(table).Replace("HTTP Service|Stopped", "Web Service|Paused"))
        Assert.True(WaitFor(Function() f.lblStatus.Text = "Paused"))
        Assert.Equal(Color.Black, f.lblStatus.ForeColor)
        Assert.Equal("Web Service", f.lblDisplayName.Text)
    End Sub

    <Fact>
    Sub ListAllServicesAndPickOne()
        Dim f As Form1 = NewForm("Spooler")
        f.btnShowDependsOn.PerformClick()
        f.btnViewList.PerformClick()
        Assert.Equal({"Spooler", "RPCSS", "HTTP", "BITS", "Long"}, Items(f))
        Assert.True(f.lstServices.Enabled)
        ' Index 3 is BITS in file order; picking it is expected to fill txtService and check that
        ' service.
        f.lstServices.SelectedIndex = 3
        Assert.Equal("BITS", f.txtService.Text)
        Assert.Equal("Paused", f.lblStatus.Text)
        Assert.Equal("Background Intelligent Transfer Service", f.lblDisplayName.Text)
    End Sub

    <Fact>
    Sub DependsOnListsWhatTheServiceNeeds()
        Dim f As Form1 = NewForm("Spooler")
        f.btnShowDependsOn.PerformClick()
        ' Spooler's dependency field, RPCSS,HTTP, split on commas, gives these names in the order
        ' written.
        Assert.Equal({"RPCSS", "HTTP"}, Items(f))
        Assert.Equal(Color.Navy, f.btnShowDependsOn.ForeColor)
        f.txtService.Text = ""
        f.btnShowDependsOn.PerformClick()
        Assert.Equal("Error", f.lblStatus.Text)
    End Sub

    <Fact>
    Sub DependentServicesListsWhatNeedsTheService()
        Dim f As Form1 = NewForm("RPCSS")
        f.btnShowDependentServices.PerformClick()
        ' BITS appears although it lists rpcss in lower case, because the stub matches dependency
        ' names ignoring case.
        Assert.Equal({"Spooler", "BITS"}, Items(f))
        Assert.Equal(Color.Navy, f.btnShowDependentServices.ForeColor)
        f.txtService.Text = "NoSuchService"
        ' DependentServices calls Entry before filtering, so an unknown name throws instead of
        ' giving an empty list.
        f.btnShowDependentServices.PerformClick()
        Assert.Equal("Error", f.lblStatus.Text)
    End Sub

    <Fact>
    Sub EmptyDependencyListsSayWhichListIsEmpty()
        Dim f As Form1 = NewForm("Spooler")
        f.btnShowDependentServices.PerformClick()
        ' No row names Spooler as a dependency, so a message line takes the place of service names
        ' and the list is disabled.
        Assert.Equal({"No Services Depend on this Service"}, Items(f))
        Assert.False(f.lstServices.Enabled)
        f.txtService.Text = "RPCSS"
        f.btnShowDependsOn.PerformClick()
        Assert.Equal({"This service has no dependencies"}, Items(f))
        Assert.False(f.lstServices.Enabled)
    End Sub

    <Fact>
    Sub LastCheckedServiceIsRememberedButNotAnUnknownOne()
        Dim f As Form1 = NewForm("Spooler")
        f.lstServices.SelectedIndex = 1
        f.txtService.Text = "NoSuchService"
        f.CheckStatus()
        ' Selecting RPCSS saved it, and the failed check of an unknown name must not overwrite it,
        ' so a form started without a saved name shows RPCSS.
        Assert.Equal("RPCSS", NewForm().txtService.Text)
    End Sub

    <Fact>
    Sub MessagesForWhatCannotBeDone()
        Dim f As Form1 = NewForm("")
        Assert.Equal("No Service Entered", f.lblStatus.Text)
        f.btnStart.PerformClick()
        Assert.Equal("No Service Entered", f.lblStatus.Text)
        f.btnStop.PerformClick()
        Assert.Equal("No Service Entered", f.lblStatus.Text)
        f.txtService.Text = "NoSuchService"
        f.btnStart.PerformClick()
        Assert.Equal("Error", f.lblStatus.Text)
        f.CheckStatus()
        Assert.Equal("Error", f.lblStatus.Text)
        f.txtService.Text = "BITS"
        f.btnStart.PerformClick()
        Assert.Equal("Service Running", f.lblStatus.Text)
        f.btnStop.PerformClick()
        Assert.Equal("Service Already Stopped", f.lblStatus.Text)
        ' The file still says Paused, so neither button on BITS called the stub's Start or Stop,
        ' which would have written a new state.
        Assert.Equal("Paused", StateOf("BITS"))
        f.txtService.Text = "Long"
        f.CheckStatus()
        ' The 80-character name is cut to 66 characters plus three dots, 69 in all, and the
        ' tooltip keeps the full text.
        Assert.Equal(New String("x"c, 66) & "...", f.lblDisplayName.Text)
        Assert.Equal(New String("x"c, 80), f.ToolTip1.GetToolTip(f.lblDisplayName))
    End Sub

    <Fact>
    Sub MinimisingGoesToTrayAndIconBringsItBack()
        Dim f As Form1 = NewForm("Spooler")
        Assert.False(f.NotifyIcon1.Visible)
        f.WindowState = FormWindowState.Minimized
        ' Waits because the form hides only once the minimise has been handled through the message
        ' loop.
        Assert.True(WaitFor(Function() Not f.Visible))
        Assert.True(f.NotifyIcon1.Visible)
        f.ShowFormIcon()
        Assert.False(f.NotifyIcon1.Visible)
        Assert.True(WaitFor(Function() f.WindowState = FormWindowState.Normal))
    End Sub

    <Fact>
    Sub HelpOpensAboutBoxAsDialogOfTheWindow()
        Dim f As Form1 = NewForm("Spooler")
        Dim box As about = Nothing
        Dim modal As Boolean
        ' ShowAboutBox blocks while the box is open, and a WinForms Timer still ticks inside the
        ' dialog's message loop, so the box is checked and closed from here.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    box = Application.OpenForms.OfType(Of about)().FirstOrDefault()
                                    ' A tick before the box opens finds nothing and waits for the
                                    ' next tick.
                                    If box Is Nothing Then Return
                                    closer.Stop()
                                    ' Read while the box is still open.
                                    modal = box.Modal AndAlso box.Owner Is f
                                    box.btnOK.PerformClick()
                                End Sub
        closer.Start()
        f.ShowAboutBox()
        Assert.NotNull(box)
        Assert.True(modal)
        Assert.NotEqual("Error opening form", f.lblStatus.Text)
    End Sub

End Class
