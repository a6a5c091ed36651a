Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents inbox As System.Windows.Forms.TextBox
    Friend WithEvents polling As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents email As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ccto As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents mserver As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents fromaddress As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents bodybox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents subline As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents faxstate As System.Windows.Forms.TextBox
    Friend WithEvents smtpstate As System.Windows.Forms.TextBox
    Friend WithEvents dlstate As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents loglevel As System.Windows.Forms.ComboBox
    Friend WithEvents Checklog As System.Windows.Forms.CheckBox
    Friend WithEvents ViewLogButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents LocalMS As System.Windows.Forms.CheckBox
    Friend WithEvents InstallButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents faxesdir As System.Windows.Forms.TextBox
    Friend WithEvents CopyDirButton As System.Windows.Forms.Button
    Friend WithEvents ViewArchiveButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents nofaxes As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents DeleteButton As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label
        Me.inbox = New System.Windows.Forms.TextBox
        Me.polling = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.email = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ccto = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.mserver = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.fromaddress = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.bodybox = New System.Windows.Forms.TextBox
        Me.StartButton = New System.Windows.Forms.Button
        Me.StopButton = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.subline = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dlstate = New System.Windows.Forms.TextBox
        Me.smtpstate = New System.Windows.Forms.TextBox
        Me.faxstate = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.loglevel = New System.Windows.Forms.ComboBox
        Me.Checklog = New System.Windows.Forms.CheckBox
        Me.ViewLogButton = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CloseButton = New System.Windows.Forms.Button
        Me.LocalMS = New System.Windows.Forms.CheckBox
        Me.InstallButton = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.HelpButton = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.faxesdir = New System.Windows.Forms.TextBox
        Me.CopyDirButton = New System.Windows.Forms.Button
        Me.ViewArchiveButton = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.nofaxes = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Home directory"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'inbox
        '
        Me.inbox.Location = New System.Drawing.Point(96, 8)
        Me.inbox.Name = "inbox"
        Me.inbox.Size = New System.Drawing.Size(296, 20)
        Me.inbox.TabIndex = 1
        Me.inbox.Text = ""
        '
        'polling
        '
        Me.polling.Location = New System.Drawing.Point(192, 96)
        Me.polling.Name = "polling"
        Me.polling.Size = New System.Drawing.Size(56, 20)
        Me.polling.TabIndex = 2
        Me.polling.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Check for received faxes every"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(256, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "minutes"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "E-Mail incoming faxes to"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'email
        '
        Me.email.Location = New System.Drawing.Point(152, 144)
        Me.email.Name = "email"
        Me.email.Size = New System.Drawing.Size(232, 20)
        Me.email.TabIndex = 6
        Me.email.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(40, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "CC (Copy to)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ccto
        '
        Me.ccto.Location = New System.Drawing.Point(152, 168)
        Me.ccto.Name = "ccto"
        Me.ccto.Size = New System.Drawing.Size(232, 20)
        Me.ccto.TabIndex = 8
        Me.ccto.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Use mail server"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mserver
        '
        Me.mserver.Location = New System.Drawing.Point(104, 120)
        Me.mserver.Name = "mserver"
        Me.mserver.Size = New System.Drawing.Size(184, 20)
        Me.mserver.TabIndex = 10
        Me.mserver.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(32, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = """From"" address"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fromaddress
        '
        Me.fromaddress.Location = New System.Drawing.Point(152, 192)
        Me.fromaddress.Name = "fromaddress"
        Me.fromaddress.Size = New System.Drawing.Size(232, 20)
        Me.fromaddress.TabIndex = 12
        Me.fromaddress.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(24, 240)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(168, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "E-mail message body"
        '
        'bodybox
        '
        Me.bodybox.AcceptsReturn = True
        Me.bodybox.Location = New System.Drawing.Point(8, 264)
        Me.bodybox.Multiline = True
        Me.bodybox.Name = "bodybox"
        Me.bodybox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.bodybox.Size = New System.Drawing.Size(376, 80)
        Me.bodybox.TabIndex = 14
        Me.bodybox.Text = "A fax message has been forwarded to you by the dLFaxMail service and is attached" & _
        ". " & vbCrLf & "Please ensure your anti-virus software is up-to-date before opening any att" & _
        "achments."
        '
        'StartButton
        '
        Me.StartButton.Location = New System.Drawing.Point(24, 376)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(88, 24)
        Me.StartButton.TabIndex = 15
        Me.StartButton.Text = "Start"
        '
        'StopButton
        '
        Me.StopButton.Location = New System.Drawing.Point(128, 376)
        Me.StopButton.Name = "StopButton"
        Me.StopButton.Size = New System.Drawing.Size(88, 24)
        Me.StopButton.TabIndex = 17
        Me.StopButton.Text = "Stop"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(48, 216)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 16)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Subject line"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'subline
        '
        Me.subline.Location = New System.Drawing.Point(152, 216)
        Me.subline.Name = "subline"
        Me.subline.Size = New System.Drawing.Size(232, 20)
        Me.subline.TabIndex = 20
        Me.subline.Text = "dalbeRa mailfax service"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dlstate)
        Me.GroupBox1.Controls.Add(Me.smtpstate)
        Me.GroupBox1.Controls.Add(Me.faxstate)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(400, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(176, 96)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Service Status"
        '
        'dlstate
        '
        Me.dlstate.Location = New System.Drawing.Point(88, 40)
        Me.dlstate.Name = "dlstate"
        Me.dlstate.Size = New System.Drawing.Size(72, 20)
        Me.dlstate.TabIndex = 5
        Me.dlstate.Text = ""
        '
        'smtpstate
        '
        Me.smtpstate.Location = New System.Drawing.Point(88, 64)
        Me.smtpstate.Name = "smtpstate"
        Me.smtpstate.Size = New System.Drawing.Size(72, 20)
        Me.smtpstate.TabIndex = 4
        Me.smtpstate.Text = ""
        '
        'faxstate
        '
        Me.faxstate.Location = New System.Drawing.Point(88, 16)
        Me.faxstate.Name = "faxstate"
        Me.faxstate.Size = New System.Drawing.Size(72, 20)
        Me.faxstate.TabIndex = 3
        Me.faxstate.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "dLFaxMail"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "SMTP server"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Fax"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 16)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Level"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'loglevel
        '
        Me.loglevel.Items.AddRange(New Object() {"Normal", "Detailed", "Debug"})
        Me.loglevel.Location = New System.Drawing.Point(64, 24)
        Me.loglevel.Name = "loglevel"
        Me.loglevel.Size = New System.Drawing.Size(104, 21)
        Me.loglevel.TabIndex = 23
        Me.loglevel.Text = "ComboBox1"
        '
        'Checklog
        '
        Me.Checklog.Location = New System.Drawing.Point(8, 48)
        Me.Checklog.Name = "Checklog"
        Me.Checklog.Size = New System.Drawing.Size(80, 16)
        Me.Checklog.TabIndex = 24
        Me.Checklog.Text = "Clear log "
        '
        'ViewLogButton
        '
        Me.ViewLogButton.Location = New System.Drawing.Point(96, 48)
        Me.ViewLogButton.Name = "ViewLogButton"
        Me.ViewLogButton.Size = New System.Drawing.Size(72, 24)
        Me.ViewLogButton.TabIndex = 25
        Me.ViewLogButton.Text = "View log"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.loglevel)
        Me.GroupBox2.Controls.Add(Me.Checklog)
        Me.GroupBox2.Controls.Add(Me.ViewLogButton)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Location = New System.Drawing.Point(400, 128)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(176, 88)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Service Logging"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(480, 376)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(80, 24)
        Me.CloseButton.TabIndex = 27
        Me.CloseButton.Text = "Close"
        '
        'LocalMS
        '
        Me.LocalMS.Location = New System.Drawing.Point(296, 120)
        Me.LocalMS.Name = "LocalMS"
        Me.LocalMS.Size = New System.Drawing.Size(88, 24)
        Me.LocalMS.TabIndex = 28
        Me.LocalMS.Text = "Use Local"
        '
        'InstallButton
        '
        Me.InstallButton.Location = New System.Drawing.Point(216, 24)
        Me.InstallButton.Name = "InstallButton"
        Me.InstallButton.Size = New System.Drawing.Size(96, 24)
        Me.InstallButton.TabIndex = 29
        Me.InstallButton.Text = "Install/Uniinstall"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.InstallButton)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 352)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(328, 64)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "dLFaxMail service"
        '
        'HelpButton
        '
        Me.HelpButton.Image = CType(resources.GetObject("HelpButton.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(400, 360)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(40, 40)
        Me.HelpButton.TabIndex = 31
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(0, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Faxes directory"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'faxesdir
        '
        Me.faxesdir.Enabled = False
        Me.faxesdir.Location = New System.Drawing.Point(96, 32)
        Me.faxesdir.Name = "faxesdir"
        Me.faxesdir.Size = New System.Drawing.Size(296, 20)
        Me.faxesdir.TabIndex = 33
        Me.faxesdir.Text = ""
        '
        'CopyDirButton
        '
        Me.CopyDirButton.Location = New System.Drawing.Point(160, 56)
        Me.CopyDirButton.Name = "CopyDirButton"
        Me.CopyDirButton.Size = New System.Drawing.Size(160, 24)
        Me.CopyDirButton.TabIndex = 34
        Me.CopyDirButton.Text = "Copy Faxes directory name"
        '
        'ViewArchiveButton
        '
        Me.ViewArchiveButton.Location = New System.Drawing.Point(88, 40)
        Me.ViewArchiveButton.Name = "ViewArchiveButton"
        Me.ViewArchiveButton.Size = New System.Drawing.Size(72, 24)
        Me.ViewArchiveButton.TabIndex = 35
        Me.ViewArchiveButton.Text = "View"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.DeleteButton)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.nofaxes)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.ViewArchiveButton)
        Me.GroupBox4.Location = New System.Drawing.Point(400, 248)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(176, 80)
        Me.GroupBox4.TabIndex = 36
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Fax Archive"
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(8, 40)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(72, 24)
        Me.DeleteButton.TabIndex = 39
        Me.DeleteButton.Text = "Delete all"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(120, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.TabIndex = 38
        Me.Label16.Text = "faxes"
        '
        'nofaxes
        '
        Me.nofaxes.Location = New System.Drawing.Point(72, 16)
        Me.nofaxes.Name = "nofaxes"
        Me.nofaxes.Size = New System.Drawing.Size(40, 20)
        Me.nofaxes.TabIndex = 37
        Me.nofaxes.Text = "0"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 16)
        Me.Label15.TabIndex = 36
        Me.Label15.Text = "Contains"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(584, 421)
        Me.Controls.Add(Me.CopyDirButton)
        Me.Controls.Add(Me.faxesdir)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.LocalMS)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.subline)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.StopButton)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.bodybox)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.fromaddress)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.mserver)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ccto)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.email)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.polling)
        Me.Controls.Add(Me.inbox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "dLFaxMail controller"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
