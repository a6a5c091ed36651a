' Edits and applies the settings of a Windows service that forwards faxes by mail, and shows the
' state of that service and of the Fax and SMTP services it relies on. Form1_Load reads the home
' directory from a registry value, then fills the controls from an ini file kept there, or falls
' back to defaults. Every edit handler sets bChanged. StartButton_Click validates the fields,
' creates the folders and log, writes the registry value and the ini file, then restarts the
' service. The line order written to the ini file must match the order Load reads it in, and
' several handlers rebuild sCurDir from inbox.Text before use.
Imports System.IO
Imports System.Environment
Imports System.ServiceProcess
Imports Microsoft.Win32
Public Class Form1

    Private emailto As String
    Private cc As String
    Private subject As String
    Private mailserver As String
    Private fromline As String
    Private bdy As String
    ''' <summary>
    ''' Home directory. Most handlers rebuild it from inbox.Text with any trailing backslash
    ''' removed, but Load takes the registry value as it is.
    ''' </summary>
    Private sCurDir As String
    ''' <summary>
    ''' Set by every edit handler and cleared at the end of Load and of a Start that gets past
    ''' validation. Close and Closing use it to warn that edits have not been applied.
    ''' </summary>
    Private bChanged As Boolean
    Private appname As String
    ''' <summary>
    ''' Each of these four suffixes starts with a backslash and is appended to sCurDir with no
    ''' separator, so sCurDir must not end in one.
    ''' </summary>
    Private ininame As String
    Private faxesname As String
    Private archivename As String
    Private logname As String
    Private logfile As String
    Private poll As Integer
    ''' <summary>
    ''' Cursor for the VB Dir enumeration. Each Dir() call without arguments returns the next match,
    ''' and an empty string ends the list.
    ''' </summary>
    Private MyFile As String
    Private FILE1 As String
    Private FILE2 As String
    ''' <summary>
    ''' Scratch string for the numeric lines of the ini file.
    ''' </summary>
    Private deb As String
    Private fax1 As String
    Private fax2 As String
    Private cr As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills the controls from the saved settings or from defaults, then refreshes the service
    ''' states and the archive count.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim keyName As String
        Dim i As Integer
        Dim s As String
        Dim MyBoolean As Boolean

        cr = vbNewLine
        ininame = "\faxmail.ini"
        faxesname = "\faxes"
        archivename = "\archive"
        logname = "\dlfaxmail.log"
        ' Current directory used only when the registry key is absent.
        sCurDir = System.IO.Directory.GetCurrentDirectory

        inbox.Text = sCurDir
        appname = "dLFaxMail controller"

        Dim myKey As RegistryKey
        keyName = "Software\dalbeRa\Fax2Mail"
        ' Opened read-only. A missing key sends the form to the defaults below.
        myKey = Registry.LocalMachine.OpenSubKey(keyName, False)
        MyBoolean = False
        If Not (myKey Is Nothing) Then
            inbox.Text = Convert.ToString(myKey.GetValue("Homedir"))
            sCurDir = inbox.Text
            FILE1 = sCurDir + ininame
            If File.Exists(FILE1) Then
                Dim objReader As StreamReader
                objReader = File.OpenText(FILE1)
                ' The ini layout is: to, cc, server, from and subject lines, then the local-server
                ' flag, the polling minutes, the log level index, and the body over all remaining
                ' lines.
                email.Text = objReader.ReadLine()
                ccto.Text = objReader.ReadLine()
                mserver.Text = objReader.ReadLine()
                fromaddress.Text = objReader.ReadLine()
                subline.Text = objReader.ReadLine()
                deb = objReader.ReadLine()
                ' Val yields 0 for blank or non-numeric text, so only a line reading 1 ticks the
                ' local-server box.
                i = Val(deb)
                If i = 1 Then
                    MyBoolean = True
                Else
                    MyBoolean = False
                End If
                LocalMS.Checked = MyBoolean
                polling.Text = objReader.ReadLine()
                deb = objReader.ReadLine
                i = Val(deb)
                ' The eighth line is used directly as the list index, so it must be a valid
                ' position in the loglevel items.
                loglevel.SelectedIndex = i
                ' Each body line gets vbNewLine appended, so the loaded body always ends in a
                ' newline. Start's split loop writes no extra empty line for it, and the body
                ' round-trips.
                bdy = objReader.ReadLine() + cr
                Do While objReader.Peek() >= 0
                    s = objReader.ReadLine()
                    bdy = bdy + s + cr
                Loop
                bodybox.Text = bdy
                objReader.Close()
                ' MyBoolean is reused here to mean "settings loaded", so a key without an ini file
                ' still gets the defaults.
                MyBoolean = True
            End If
        End If
        If (MyBoolean = False) Then
            inbox.Text = System.IO.Directory.GetCurrentDirectory
            polling.Text = "10"
            email.Text = ""
            ccto.Text = ""
            mserver.Text = ""
            fromaddress.Text = ""
            bodybox.Text = "A fax message has been forwarded to you by the dLFaxMail service and is attached." + cr + _
            "Please ensure your anti-virus software is up-to-date before opening any attachments."
            loglevel.SelectedIndex = 0
        End If
        faxesdir.Text = inbox.Text + faxesname
        getStatus()
        ' Filling the controls above fired their TextChanged handlers, which set bChanged. It is
        ' cleared so that an unedited form closes without a prompt.
        bChanged = False
        DoFaxNumbers()
    End Sub


    ''' <summary>
    ''' Validates the form, saves the settings, checks the services the forwarder needs, then stops
    ''' and starts it. Any failed check exits early and leaves bChanged set.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        Dim objWriter As StreamWriter
        Dim instate As Boolean
        Dim i As Integer
        Dim loptr As Integer
        Dim bdlen As Integer
        Dim ssline As String
        Dim strt As Integer
        Dim myKey As RegistryKey
        Dim keyName As String
        Dim fcr As String
        Dim myservice1 As ServiceController
        Dim myservice2 As ServiceController
        Dim myservice3 As ServiceController

        fcr = vbNewLine
        ' Val reads leading digits only: "15x" gives 15 and passes, and "abc" gives 0 and is
        ' rejected.
        poll = Val(polling.Text)
        If poll < 1 Or poll > 60 Then
            MessageBox.Show("Check interval must be between 1 and 60 minutes", appname)
            Exit Sub
        End If
        If (inbox.Text = "") Then
            MessageBox.Show("dLFaxMail Home directory must be specified", appname)
            Exit Sub
        End If
        faxesdir.Text = inbox.Text + faxesname
        If (email.Text = "") Then
            MessageBox.Show("Destination e-mail address must be specified", appname)
            Exit Sub
        End If

        If (mserver.Text = "") Then
            MessageBox.Show("SMTP server must be specified", appname)
            Exit Sub
        End If
        If (fromaddress.Text = "") Then
            MessageBox.Show("You must use a valid From address", appname)
            Exit Sub
        End If
        If (subline.Text = "") Then
            MessageBox.Show("Subject line cannot be blank", appname)
            Exit Sub
        End If
        If (bodybox.Text.Length < 3) Then
            MessageBox.Show("Message body should not be empty", appname)
            Exit Sub
        End If
        ' Ticking LocalMS copies the computer name into the server box, so this fails only if that
        ' box was edited afterwards.
        If ((LocalMS.Checked) And (mserver.Text <> SystemInformation.ComputerName)) Then
            MessageBox.Show("Local mail server has been selected but mail server name is not the same as the Local machine!", appname)
            Exit Sub
        End If
        sCurDir = inbox.Text
        i = sCurDir.Length
        ' Example: "C:\Fax\" becomes "C:\Fax", so the faxes folder is "C:\Fax\faxes" and not
        ' "C:\Fax\\faxes".
        If sCurDir.EndsWith("\") Then
            sCurDir = sCurDir.Substring(0, i - 1)
        End If
        If Not (System.IO.Directory.Exists(sCurDir)) Then
            Try
                System.IO.Directory.CreateDirectory(sCurDir)
            Catch e1 As Exception
                MessageBox.Show("Unable to create home directory " + sCurDir, appname)
                Exit Sub
            End Try
        End If
        fax1 = sCurDir + faxesname
        fax2 = sCurDir + archivename
        logfile = sCurDir + logname
        ' Checklog asks for a fresh log. The old file is deleted here and the header is rewritten
        ' below.
        If (Checklog.Checked And System.IO.File.Exists(logfile)) Then
            System.IO.File.Delete(logfile)
        End If
        If Not (System.IO.File.Exists(logfile)) Then
            Dim LogWriter As New StreamWriter(logfile)
            LogWriter.WriteLine(DateString + " dLFaxMail log")
            LogWriter.WriteLine("-------------------")
            LogWriter.Close()
        End If

        If Not (System.IO.Directory.Exists(fax1)) Then
            System.IO.Directory.CreateDirectory(fax1)
        End If
        If Not (System.IO.Directory.Exists(fax2)) Then
            System.IO.Directory.CreateDirectory(fax2)
        End If

        keyName = "Software\dalbeRa\Fax2Mail"
        ' Opened writable so the trimmed home directory can be stored for the next Load.
        myKey = Registry.LocalMachine.OpenSubKey(keyName, True)

        If Not (myKey Is Nothing) Then
            myKey.SetValue("Homedir", sCurDir)
            myKey.Close()
        Else
            ' A missing key only warns. The ini file is still written and the services are still
            ' checked.
            MessageBox.Show("Product not correctly installed", appname)
        End If

        FILE1 = sCurDir + ininame
        ' CreateText replaces any existing ini file.
        objWriter = File.CreateText(FILE1)
        fax1 = sCurDir + faxesname
        fax2 = sCurDir + archivename
        objWriter.WriteLine(email.Text)
        objWriter.WriteLine(ccto.Text)
        objWriter.WriteLine(mserver.Text)
        objWriter.WriteLine(fromaddress.Text)
        objWriter.WriteLine(subline.Text)
        If LocalMS.Checked Then
            deb = "1"
        Else
            deb = "0"
        End If
        ' The flag is written as "1" or "0", matching the Val test in Load.
        objWriter.WriteLine(deb)
        objWriter.WriteLine(polling.Text)
        i = loglevel.SelectedIndex()
        deb = i.ToString
        objWriter.WriteLine(deb)
        Dim MyBody As String = bodybox.Text
        bdlen = MyBody.Length
        ' Splits the body on vbNewLine and writes one ini line per piece. Example: "Hi" +
        ' vbNewLine + "Bye" has length 7, InStr finds 3, "Hi" is written, strt becomes 5, no
        ' further match, and because 5 <= 7 "Bye" is written.
        loptr = InStr(MyBody, fcr)
        strt = 1
        Do While loptr > 0
            ssline = Mid(MyBody, strt, loptr - strt)
            objWriter.WriteLine(ssline)
            ' Adding 2 skips both characters of the CR LF pair.
            strt = loptr + 2
            loptr = InStr(strt, MyBody, fcr)
        Loop
        If strt <= bdlen Then
            objWriter.WriteLine(Mid(MyBody, strt))
        End If
        objWriter.Close()
        ' The settings are already saved at this point, so a failed service check still leaves the
        ' new files on disk.
        Try
            myservice2 = New ServiceController("Fax")
            instate = myservice2.Status.Equals(ServiceControllerStatus.Running)
            myservice2.Close()
            If Not (instate) Then
                MessageBox.Show("Cannot start dLFaxMail unless Fax service is Running", appname)
                Exit Sub
            End If
        Catch e3 As Exception
            MessageBox.Show("dLFaxMail cannot start without access to Fax service", appname)
            Exit Sub
        End Try
        If (LocalMS.Checked) Then
            Try
                myservice3 = New ServiceController("Simple Mail Transfer Protocol (SMTP)")
                instate = myservice3.Status.Equals(ServiceControllerStatus.Running)
                myservice3.Close()
                If Not (instate) Then
                    MessageBox.Show("Cannot start dLFaxMail for local SMTP unless SMTP service is Running", appname)
                    Exit Sub
                End If
            Catch e4 As Exception
                MessageBox.Show("dLFaxMail for local SMTP cannot start without access to SMTP service", appname)
                Exit Sub
            End Try
        End If
        Try
            myservice1 = New ServiceController("DLFaxMail")
            If (myservice1.Status.Equals(ServiceControllerStatus.Running)) Then
                dlstate.Text = "Restarting"
                ' Repaints the "Restarting" label before the blocking waits below freeze the UI.
                System.Windows.Forms.Application.DoEvents()
                myservice1.Stop()
                ' Waiting for Stopped is needed before Start. Calling Start on a service that is
                ' still stopping would throw and reach the catch.
                myservice1.WaitForStatus(ServiceControllerStatus.Stopped)
            End If
            myservice1.Start()
            ' No timeout is given, so the form blocks until the service reports Running.
            myservice1.WaitForStatus(ServiceControllerStatus.Running)
            myservice1.Close()
        Catch e2 As Exception
            MessageBox.Show("dLFaxMail service cannot start", appname)
        End Try
        ' Cleared so that the next Start does not wipe the log again.
        Checklog.Checked = False
        bChanged = False
        getStatus()
    End Sub


    ''' <summary>
    ''' Any failure, including a service that is not installed or not running, ends in the message
    ''' box. The status labels are refreshed either way.
    ''' </summary>
    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopButton.Click
        Dim myservice As ServiceController
        Try
            myservice = New ServiceController("DLFaxMail")
            myservice.Stop()
            myservice.WaitForStatus(ServiceControllerStatus.Stopped)
        Catch e1 As Exception
            MessageBox.Show("dLFaxMail service failed to stop.", appname)
        End Try
        getStatus()
    End Sub

    ''' <summary>
    ''' Sets each status label to OK, Stopped or Not found. Querying Status of a service that does
    ''' not exist throws, which gives Not found.
    ''' </summary>
    Public Sub getStatus()
        Dim myservice As ServiceController
        Try
            myservice = New ServiceController("Fax")
            If (myservice.Status = ServiceControllerStatus.Running) Then
                faxstate.Text = "OK"
            Else
                faxstate.Text = "Stopped"
            End If
            myservice.Close()
        Catch e1 As Exception
            faxstate.Text = "Not found"
        End Try
        ' SMTP is queried only for a local mail server. Otherwise its label is disabled and keeps
        ' its last text.
        If (LocalMS.Checked) Then
            smtpstate.Enabled = True
            Try
                myservice = New ServiceController("Simple Mail Transfer Protocol (SMTP)")
                If (myservice.Status = ServiceControllerStatus.Running) Then
                    smtpstate.Text = "OK"
                Else
                    smtpstate.Text = "Stopped"
                End If
                myservice.Close()
            Catch e2 As Exception
                smtpstate.Text = "Not found"
            End Try
        Else
            smtpstate.Enabled = False

        End If
        Try
            myservice = New ServiceController("DLFaxMail")
            If (myservice.Status = ServiceControllerStatus.Running) Then
                dlstate.Text = "OK"
            Else
                dlstate.Text = "Stopped"
            End If
            myservice.Close()
        Catch e3 As Exception
            dlstate.Text = "Not found"
        End Try

    End Sub

    ''' <summary>
    ''' Opens the log in Notepad. The path is quoted so spaces survive the Shell command line.
    ''' </summary>
    Private Sub ViewLogButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLogButton.Click
        Dim cmdname As String
        Dim processId As Integer
        Dim i As Integer
        sCurDir = inbox.Text
        i = sCurDir.Length
        If sCurDir.EndsWith("\") Then
            sCurDir = sCurDir.Substring(0, i - 1)
        End If
        logfile = sCurDir + logname
        If (System.IO.File.Exists(logfile) = True) Then
            cmdname = "notepad.exe """ + logfile + """"
            ' With Wait False, Shell returns at once with the new process id, which AppActivate
            ' uses to bring Notepad to the front.
            processId = Shell(cmdname, AppWinStyle.NormalFocus, False, -1)
            AppActivate(processId)
        End If
    End Sub

    ''' <summary>
    ''' Application.Exit raises Form1_Closing, which prompts only while bChanged is still set.
    ''' </summary>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        If (bChanged = True) Then
            If (MessageBox.Show("If you exit without Start/Restarting the dLFaxMail service your changes will be ignored. Do you really wish to exit without Restarting the service?", appname, MessageBoxButtons.YesNo) = DialogResult.No) Then
                Exit Sub
            End If
            ' Answered once: Form1_Closing, raised by Application.Exit, must not ask again.
            bChanged = False
        End If
        Application.Exit()
    End Sub

    Private Sub LocalMS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocalMS.CheckedChanged
        If (LocalMS.Checked) Then
            ' Setting the server box also fires mserver_TextChanged, so ticking the box marks the
            ' form as changed.
            mserver.Text = SystemInformation.ComputerName
        End If
        getStatus()
    End Sub

    ''' <summary>
    ''' Runs the service setup program. When the service cannot be queried, it is treated as not
    ''' installed, and the Fax service must be running first.
    ''' </summary>
    Private Sub InstallButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallButton.Click
        Dim badinst As Boolean
        Dim Myservice1 As ServiceController
        Dim setupname As String

        badinst = False
        Try
            Myservice1 = New ServiceController("DLFaxMail")
            If (Myservice1.Status.Equals(ServiceControllerStatus.Running)) Then
                ' A running service is stopped without waiting for it, before the setup program
                ' starts.
                Myservice1.Stop()
            End If
            Myservice1.Close()
            badinst = False
        Catch e1 As Exception
            badinst = True
        End Try
        If (badinst = True) Then
            Try
                Myservice1 = New ServiceController("Fax")
                If (Myservice1.Status <> ServiceControllerStatus.Running) Then
                    MessageBox.Show("Please ensure that Fax service is running correctly before installing dLFaxMail", appname)
                    Myservice1.Close()
                    Exit Sub
                End If
                Myservice1.Close()
            Catch e2 As Exception
                MessageBox.Show("dLFaxMail service cannot be installed unless Fax service is installed", appname)
                Exit Sub
            End Try
        End If
        ' The setup path is relative to the process's current directory, not to the home
        ' directory.
        setupname = System.IO.Directory.GetCurrentDirectory + "\service\Setup.exe"
        If (System.IO.File.Exists(setupname) = True) Then
            ' Wait True blocks the form until setup exits or 300000 ms (five minutes) pass.
            Shell("""" + setupname + """", AppWinStyle.NormalFocus, True, 300000)
        Else
            MessageBox.Show("dLFaxMail service Setup not found - please check installation", appname)
        End If
        getStatus()
    End Sub

    Private Sub HelpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        Help.ShowHelpIndex(Me, "faxmail.chm")
    End Sub

    ''' <summary>
    ''' Copies the faxes folder path to the clipboard, offering to create the folder first. The
    ''' catch covers both creation and clipboard failures.
    ''' </summary>
    Private Sub CopyDirButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyDirButton.Click
        Dim mydir As String
        mydir = inbox.Text + faxesname
        faxesdir.Text = mydir
        Try
            If Not (System.IO.Directory.Exists(mydir)) Then
                If (MessageBox.Show(mydir + " does not exist. Would you like it to be created?", appname, MessageBoxButtons.OKCancel) _
                = DialogResult.Cancel) Then
                    Exit Sub
                End If
                System.IO.Directory.CreateDirectory(mydir)
            End If
            Clipboard.SetDataObject(mydir)
        Catch e1 As Exception
            MessageBox.Show(mydir + " folder cannot be created", appname)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the faxes folder label in step with the home directory as it is typed.
    ''' </summary>
    Private Sub inbox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inbox.TextChanged
        faxesdir.Text = inbox.Text + faxesname
        bChanged = True
    End Sub

    ''' <summary>
    ''' This and the handlers below only mark the form as changed. Nothing is saved until Start.
    ''' </summary>
    Private Sub polling_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles polling.TextChanged
        bChanged = True
    End Sub

    Private Sub mserver_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mserver.TextChanged
        bChanged = True
    End Sub

    Private Sub email_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles email.TextChanged
        bChanged = True
    End Sub

    Private Sub ccto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ccto.TextChanged
        bChanged = True
    End Sub

    Private Sub fromaddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fromaddress.TextChanged
        bChanged = True
    End Sub

    Private Sub subline_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles subline.TextChanged
        bChanged = True
    End Sub


    Private Sub bodybox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bodybox.TextChanged
        bChanged = True
    End Sub

    Private Sub loglevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loglevel.SelectedIndexChanged
        bChanged = True
    End Sub


    Private Sub Checklog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Checklog.CheckedChanged
        bChanged = True
    End Sub

    ''' <summary>
    ''' Opens Explorer on the archive folder. Nothing happens if the folder does not exist.
    ''' </summary>
    Private Sub ViewArchiveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewArchiveButton.Click
        Dim cmdname As String

        Dim i As Integer
        Dim dirname As String
        sCurDir = inbox.Text
        i = sCurDir.Length
        If sCurDir.EndsWith("\") Then
            sCurDir = sCurDir.Substring(0, i - 1)
        End If
        dirname = sCurDir + archivename + "\"
        If (System.IO.Directory.Exists(dirname) = True) Then
            cmdname = "explorer.exe """ + dirname + """"
            Shell(cmdname, AppWinStyle.NormalFocus, False, -1)
        End If
    End Sub
    ''' <summary>
    ''' Counts the archived faxes into the nofaxes label. Dir with its default attributes lists
    ''' plain files only, and a missing folder gives 0.
    ''' </summary>
    Public Sub DoFaxNumbers()
        Dim dirname As String
        Dim i As Integer
        Dim nfiles As Integer
        Dim srchpat As String

        sCurDir = inbox.Text
        i = sCurDir.Length
        If sCurDir.EndsWith("\") Then
            sCurDir = sCurDir.Substring(0, i - 1)
        End If
        dirname = sCurDir + archivename
        nfiles = 0

        If (System.IO.Directory.Exists(dirname) = True) Then
            srchpat = dirname + "\*.*"
            ' The first Dir call takes the pattern. Later calls with no argument continue the same
            ' search.
            MyFile = Dir(srchpat)

            Do While (Not (MyFile = ""))
                nfiles = nfiles + 1
                MyFile = Dir()
            Loop

        End If
        nofaxes.Text = nfiles.ToString
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        If (MessageBox.Show("Are you sure you wish to permanently delete all the faxes archived by dLFaxMail?", appname, MessageBoxButtons.YesNo) _
                       = DialogResult.No) Then
            Exit Sub
        End If
        Dim dirname As String
        Dim srchpat As String
        Dim sourcepath As String
        Dim i As Integer
        Dim nfiles As Integer

        sCurDir = inbox.Text
        i = sCurDir.Length
        If sCurDir.EndsWith("\") Then
            sCurDir = sCurDir.Substring(0, i - 1)
        End If
        dirname = sCurDir + archivename
        nfiles = 0
        ' The first file that cannot be deleted ends the loop through the catch. Files already
        ' removed stay removed, and the count below is refreshed in both cases.
        Try
            If (System.IO.Directory.Exists(dirname) = True) Then
                srchpat = dirname + "\*.*"
                MyFile = Dir(srchpat)
                Do While (Not (MyFile = ""))
                    sourcepath = dirname + "\" + MyFile
                    System.IO.File.Delete(sourcepath)
                    MyFile = Dir()
                Loop
            End If
        Catch e1 As Exception
            MessageBox.Show("dLFaxMail cannot delete the faxes - please push the View button and delete the files manually", appname)
        End Try
        DoFaxNumbers()
    End Sub

    ''' <summary>
    ''' Answering No cancels the close and keeps the unapplied edits on screen.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If (bChanged = True) Then
            If (MessageBox.Show("If you exit without Start/Restarting the dLFaxMail service your changes will be ignored. Do you really wish to exit without Restarting the service?", _
                        appname, MessageBoxButtons.YesNo) = DialogResult.No) Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

End Class
