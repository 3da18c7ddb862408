<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ServiceController1 As System.ServiceProcess.ServiceController
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents txtService As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lstServices As System.Windows.Forms.ListBox
    Friend WithEvents lblDisplayName As System.Windows.Forms.Label
    Friend WithEvents btnShowDependsOn As System.Windows.Forms.Button
    Friend WithEvents btnViewList As System.Windows.Forms.Button
    Friend WithEvents btnShowDependentServices As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents btnRestart As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.ServiceController1 = New System.ServiceProcess.ServiceController
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.txtService = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lstServices = New System.Windows.Forms.ListBox
        Me.lblDisplayName = New System.Windows.Forms.Label
        Me.btnShowDependsOn = New System.Windows.Forms.Button
        Me.btnViewList = New System.Windows.Forms.Button
        Me.btnShowDependentServices = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnRestart = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'btnStart
        '
        Me.btnStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStart.ForeColor = System.Drawing.Color.Green
        Me.btnStart.Location = New System.Drawing.Point(8, 8)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(48, 23)
        Me.btnStart.TabIndex = 0
        Me.btnStart.Text = "Start"
        '
        'btnStop
        '
        Me.btnStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStop.ForeColor = System.Drawing.Color.Red
        Me.btnStop.Location = New System.Drawing.Point(66, 8)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(44, 23)
        Me.btnStop.TabIndex = 1
        Me.btnStop.Text = "Stop"
        '
        'txtService
        '
        Me.txtService.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtService.Location = New System.Drawing.Point(8, 40)
        Me.txtService.Name = "txtService"
        Me.txtService.Size = New System.Drawing.Size(208, 22)
        Me.txtService.TabIndex = 2
        Me.txtService.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtService, "Enter Service Name")
        '
        'lblStatus
        '
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(8, 112)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(208, 23)
        Me.lblStatus.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lblStatus, "Last Message")
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Service Manager"
        Me.NotifyIcon1.Visible = True
        '
        'lstServices
        '
        Me.lstServices.Location = New System.Drawing.Point(8, 144)
        Me.lstServices.Name = "lstServices"
        Me.lstServices.Size = New System.Drawing.Size(208, 173)
        Me.lstServices.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.lstServices, "Services")
        '
        'lblDisplayName
        '
        Me.lblDisplayName.Location = New System.Drawing.Point(8, 72)
        Me.lblDisplayName.Name = "lblDisplayName"
        Me.lblDisplayName.Size = New System.Drawing.Size(208, 32)
        Me.lblDisplayName.TabIndex = 7
        Me.lblDisplayName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDisplayName, "Service Description")
        '
        'btnShowDependsOn
        '
        Me.btnShowDependsOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowDependsOn.Location = New System.Drawing.Point(8, 320)
        Me.btnShowDependsOn.Name = "btnShowDependsOn"
        Me.btnShowDependsOn.Size = New System.Drawing.Size(208, 23)
        Me.btnShowDependsOn.TabIndex = 11
        Me.btnShowDependsOn.Text = "Service Depends On"
        Me.ToolTip1.SetToolTip(Me.btnShowDependsOn, "What services does the service depend on?")
        '
        'btnViewList
        '
        Me.btnViewList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewList.Location = New System.Drawing.Point(8, 368)
        Me.btnViewList.Name = "btnViewList"
        Me.btnViewList.Size = New System.Drawing.Size(208, 23)
        Me.btnViewList.TabIndex = 12
        Me.btnViewList.Text = "Services List"
        Me.ToolTip1.SetToolTip(Me.btnViewList, "View all services")
        '
        'btnShowDependentServices
        '
        Me.btnShowDependentServices.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowDependentServices.Location = New System.Drawing.Point(8, 344)
        Me.btnShowDependentServices.Name = "btnShowDependentServices"
        Me.btnShowDependentServices.Size = New System.Drawing.Size(208, 23)
        Me.btnShowDependentServices.TabIndex = 13
        Me.btnShowDependentServices.Text = "Dependent Services"
        Me.ToolTip1.SetToolTip(Me.btnShowDependentServices, "What services are dependent on this service?")
        '
        'btnRestart
        '
        Me.btnRestart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRestart.ForeColor = System.Drawing.Color.RoyalBlue
        Me.btnRestart.Location = New System.Drawing.Point(120, 8)
        Me.btnRestart.Name = "btnRestart"
        Me.btnRestart.Size = New System.Drawing.Size(56, 23)
        Me.btnRestart.TabIndex = 9
        Me.btnRestart.Text = "Restart"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(184, 16)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(32, 16)
        Me.LinkLabel1.TabIndex = 10
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "help"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(226, 400)
        Me.Controls.Add(Me.btnShowDependentServices)
        Me.Controls.Add(Me.btnViewList)
        Me.Controls.Add(Me.btnShowDependsOn)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.btnRestart)
        Me.Controls.Add(Me.lblDisplayName)
        Me.Controls.Add(Me.lstServices)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtService)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Service Manager"
        Me.ResumeLayout(False)

    End Sub

End Class
