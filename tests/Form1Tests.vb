Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' Each test opens Form1 as the program does, on its own home folder and its own services folder
' for the service manager stand-in, where the Fax service runs. The registry key is put back after.
Public Class Form1Tests
    Implements IDisposable

    Private Const keyName As String = "Software\dalbeRa\Fax2Mail"
    ''' <summary>
    ''' Each test instance gets a fresh folder named with a new GUID in "N" form (32 hex digits, no
    ''' dashes), so runs never share home or services folders. Dispose deletes the folder with
    ''' everything in it.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "faxmailc-" + Guid.NewGuid().ToString("N"))
    Private ReadOnly home As String = Path.Combine(root, "home")
    Private ReadOnly services As String = Path.Combine(root, "services")
    ''' <summary>
    ''' Set once in the constructor, before the key is deleted. Dispose reads it to choose between
    ''' restoring the key and removing it.
    ''' </summary>
    Private ReadOnly keyExisted As Boolean
    ''' <summary>
    ''' Stays Nothing when the key or its Homedir value was absent. Dispose then deletes Homedir
    ''' instead of writing it.
    ''' </summary>
    Private ReadOnly savedHomedir As Object
    ''' <summary>
    ''' Set by OpenForm, or by the program thread in RunAndPressClose, and disposed in Dispose.
    ''' </summary>
    Private form As Form1

    Public Sub New()
        Directory.CreateDirectory(home)
        Directory.CreateDirectory(services)
        Environment.SetEnvironmentVariable("FAXMAILC_SERVICES", services)
        ' Fax Running is the baseline that Start and Install need. Tests that want otherwise
        ' overwrite or delete this file after opening the form.
        SetService("Fax", "Running")
        ' Install/Uninstall finds service\Setup.exe in the current directory, as beside faxmailc.exe.
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        ' OpenSubKey returns Nothing for a missing key, which is what keyExisted records.
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(keyName)
            keyExisted = key IsNot Nothing
            If keyExisted Then savedHomedir = key.GetValue("Homedir")
        End Using
        ' The False argument makes this a no-op when the key is absent, so the constructor also
        ' works on a machine that never had it.
        Registry.LocalMachine.DeleteSubKeyTree(keyName, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Guards the case where a test failed before any form was created.
        If form IsNot Nothing Then form.Dispose()
        If keyExisted Then
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(keyName)
                ' Only Homedir is restored. It is removed when there was none, so a Homedir
                ' written by the test does not outlive it.
                If savedHomedir Is Nothing Then key.DeleteValue("Homedir", False) Else key.SetValue("Homedir", savedHomedir)
            End Using
        Else
            ' A key created during the test by SetHomedir, Start or Setup is removed together with
            ' its subkeys.
            Registry.LocalMachine.DeleteSubKeyTree(keyName, False)
        End If
        ' The recursive delete also removes the state files and the fake notepad.exe.
        Directory.Delete(root, True)
    End Sub

    Private Sub SetService(ByVal name As String, ByVal state As String)
        File.WriteAllText(Path.Combine(services, name), state)
    End Sub

    Private Function ServiceState(ByVal name As String) As String
        Dim stateFile As String = Path.Combine(services, name)
        Return If(File.Exists(stateFile), File.ReadAllText(stateFile), "not installed")
    End Function

    Private Sub SetHomedir(ByVal folder As String)
        ' CreateSubKey opens the key if it exists and creates it if not.
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(keyName)
            key.SetValue("Homedir", folder)
        End Using
    End Sub

    Private Sub OpenForm()
        form = New Form1()
        ' Show raises the form's Load, and the tests read the loaded values right after this call.
        form.Show()
    End Sub

    Private Function Field(ByVal name As String) As Control
        ' Searching all children finds controls nested in containers. Index (0) throws when no
        ' control has that name, so a renamed control fails the test loudly.
        Return form.Controls.Find(name, True)(0)
    End Function

    ' Presses a button of the form and answers each message box that it opens, in turn, with the
    ' answers given (OK where none is left). Returns the texts of the boxes, which Mono's message box
    ' keeps in msgbox_text.
    Private Function Press(ByVal button As String, ByVal ParamArray answers() As DialogResult) As List(Of String)
        ' Message boxes are modal, so PerformClick returns only after each one is closed. This
        ' Windows Forms timer keeps ticking on the UI thread inside their modal loops and answers
        ' them.
        Dim messages As New List(Of String)
        Dim pending As New Queue(Of DialogResult)(answers)
        ' Guards against a box being read twice if it is still listed on the next tick after its
        ' answer was set.
        Dim answered As New List(Of Form)
        Using ticker As New Timer()
            AddHandler ticker.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms
                        ' Only forms whose type has the msgbox_text field count as message boxes.
                        ' The main form has no such field and is skipped.
                        Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If text IsNot Nothing AndAlso Not answered.Contains(box) Then
                            answered.Add(box)
                            messages.Add(text.GetValue(box))
                            ' Setting DialogResult on a modal form closes it, and the box returns
                            ' that value. For example, Press("DeleteButton", DialogResult.No)
                            ' answers the first box No and any later box OK.
                            box.DialogResult = If(pending.Count > 0, pending.Dequeue(), DialogResult.OK)
                            ' At most one box is answered per tick, which keeps answers in the
                            ' order the boxes appear.
                            Exit For
                        End If
                    Next
                End Sub
            ' 50 ms between checks for a new box.
            ticker.Interval = 50
            ticker.Start()
            ' Runs the click handler synchronously. The timer is disposed when the Using block
            ' ends, so no tick outlives the press.
            CType(Field(button), Button).PerformClick()
        End Using
        ' Texts are in order of appearance. An empty list means the handler showed no box.
        Return messages
    End Function

    ''' <summary>
    ''' These values pass every check that Start_RejectsEachInvalidField exercises. LocalMS is left
    ''' as it is, so mserver need not be the machine name.
    ''' </summary>
    Private Sub FillValidFields()
        Field("inbox").Text = home
        Field("polling").Text = "5"
        Field("email").Text = "boss@example.com"
        Field("ccto").Text = "office@example.com"
        Field("mserver").Text = "mail.example.com"
        Field("fromaddress").Text = "fax@example.com"
        Field("subline").Text = "New fax"
        Field("bodybox").Text = "A fax is attached."
    End Sub

    <Fact>
    Public Sub Open_LoadsTheSavedSettingsInTheIniOrder()
        SetHomedir(home)
        ' Line order: email, copy-to, server, from, subject, LocalMS flag, polling minutes, log
        ' level index, then one line per body line. The server is the machine name because the
        ' flag is "1".
        File.WriteAllLines(Path.Combine(home, "faxmail.ini"), {"boss@example.com", "office@example.com",
            SystemInformation.ComputerName, "fax@example.com", "New fax", "1", "15", "2", "First line", "Second line"})
        Directory.CreateDirectory(Path.Combine(home, "archive"))
        ' One empty file in archive is enough for nofaxes to read "1"; the file's content is not
        ' looked at.
        File.WriteAllText(Path.Combine(home, "archive", "fax1.tif"), "")
        OpenForm()
        Assert.Equal(home, Field("inbox").Text)
        ' The faxes folder is shown joined with a backslash, even when the path separator is "/".
        Assert.Equal(home + "\faxes", Field("faxesdir").Text)
        Assert.Equal("boss@example.com", Field("email").Text)
        Assert.Equal("office@example.com", Field("ccto").Text)
        Assert.Equal(SystemInformation.ComputerName, Field("mserver").Text)
        Assert.Equal("fax@example.com", Field("fromaddress").Text)
        Assert.Equal("New fax", Field("subline").Text)
        Assert.True(CType(Field("LocalMS"), CheckBox).Checked)
        Assert.Equal("15", Field("polling").Text)
        Assert.Equal("Debug", Field("loglevel").Text)
        ' Each body line read back is followed by vbNewLine, so the last line also ends with one.
        Assert.Equal("First line" + vbNewLine + "Second line" + vbNewLine, Field("bodybox").Text)
        ' The Fax state file says Running, so the form shows "OK". There are no files for SMTP or
        ' DLFaxMail, so those show "Not found".
        Assert.Equal("OK", Field("faxstate").Text)
        Assert.Equal("Not found", Field("smtpstate").Text)
        Assert.Equal("Not found", Field("dlstate").Text)
        Assert.Equal("1", Field("nofaxes").Text)
    End Sub

    <Fact>
    Public Sub Open_WithoutTheKey_ShowsTheDefaults()
        OpenForm()
        ' With no key, inbox falls back to the current directory, which the constructor set to the
        ' test assembly's folder.
        Assert.Equal(Directory.GetCurrentDirectory(), Field("inbox").Text)
        Assert.Equal("10", Field("polling").Text)
        Assert.Equal("Normal", Field("loglevel").Text)
        Assert.StartsWith("A fax message has been forwarded to you", Field("bodybox").Text)
        Assert.Equal("", Field("email").Text)
    End Sub

    <Fact>
    Public Sub Start_SavesTheSettingsAndRestartsTheService()
        ' Homedir starts at root, so the check at 241 shows that Start replaced it with the inbox
        ' value.
        SetHomedir(root)
        SetService("DLFaxMail", "Running")
        OpenForm()
        FillValidFields()
        ' A trailing backslash on the home folder is trimmed.
        Field("inbox").Text = home + "\"
        ' Index 1 is saved as "1" in the eighth ini line and is read back as "Detailed" at 249.
        CType(Field("loglevel"), ComboBox).SelectedIndex = 1
        Field("bodybox").Text = "First line" + vbNewLine + "Second line" + vbNewLine
        Assert.Empty(Press("StartButton"))
        ' "0" is the unchecked LocalMS. The body's trailing newline adds no extra empty line here.
        Assert.Equal({"boss@example.com", "office@example.com", "mail.example.com", "fax@example.com", "New fax",
            "0", "5", "1", "First line", "Second line"}, File.ReadAllLines(Path.Combine(home, "faxmail.ini")))
        Assert.True(Directory.Exists(Path.Combine(home, "faxes")))
        Assert.True(Directory.Exists(Path.Combine(home, "archive")))
        ' Only the end of the log's first line is checked.
        Assert.EndsWith(" dLFaxMail log", File.ReadAllLines(Path.Combine(home, "dlfaxmail.log"))(0))
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(keyName)
            Assert.Equal(home, key.GetValue("Homedir"))
        End Using
        Assert.Equal("Running", ServiceState("DLFaxMail"))
        Assert.Equal("OK", Field("dlstate").Text)

        form.Dispose()
        ' Reopening reads the saved ini back, which checks that body and log level survive the
        ' round trip.
        OpenForm()
        Assert.Equal("First line" + vbNewLine + "Second line" + vbNewLine, Field("bodybox").Text)
        Assert.Equal("Detailed", Field("loglevel").Text)
    End Sub

    <Fact>
    Public Sub Start_RejectsEachInvalidField_AndSavesNothing()
        OpenForm()
        Dim rejects As Action(Of String, String, String) =
            Sub(name, value, message)
                ' Refilling before each case leaves only the named field wrong, and exactly one
                ' message is expected.
                FillValidFields()
                Field(name).Text = value
                Assert.Equal({message}, Press("StartButton"))
            End Sub
        rejects("polling", "61", "Check interval must be between 1 and 60 minutes")
        rejects("inbox", "", "dLFaxMail Home directory must be specified")
        rejects("email", "", "Destination e-mail address must be specified")
        rejects("mserver", "", "SMTP server must be specified")
        rejects("fromaddress", "", "You must use a valid From address")
        rejects("subline", "", "Subject line cannot be blank")
        ' A two-character body is rejected as empty.
        rejects("bodybox", "ab", "Message body should not be empty")
        ' Checking LocalMS makes the server field the machine name (see
        ' UseLocal_TakesTheMachineNameAndShowsTheSmtpService). Writing another name back triggers
        ' the mismatch message.
        CType(Field("LocalMS"), CheckBox).Checked = True
        rejects("mserver", "mail.example.com", "Local mail server has been selected but mail server name is not the same as the Local machine!")
        ' No rejected press wrote the ini.
        Assert.False(File.Exists(Path.Combine(home, "faxmail.ini")))
    End Sub

    <Fact>
    Public Sub Start_WithoutARunningFaxService_SavesTheSettingsButDoesNotStart()
        SetHomedir(root)
        ' Stopped at the start, so a wrong start would show up at 284.
        SetService("DLFaxMail", "Stopped")
        OpenForm()
        FillValidFields()
        ' Changed after opening, so the check happens when the button is pressed, not when the
        ' form loads.
        SetService("Fax", "Stopped")
        Assert.Equal({"Cannot start dLFaxMail unless Fax service is Running"}, Press("StartButton"))
        File.Delete(Path.Combine(services, "Fax"))
        Assert.Equal({"dLFaxMail cannot start without access to Fax service"}, Press("StartButton"))
        ' The settings were saved even though the service did not start.
        Assert.True(File.Exists(Path.Combine(home, "faxmail.ini")))
        Assert.Equal("Stopped", ServiceState("DLFaxMail"))
    End Sub

    <Fact>
    Public Sub Stop_StopsTheService_AndSaysWhenItIsNotRunning()
        SetService("DLFaxMail", "Running")
        OpenForm()
        Assert.Empty(Press("StopButton"))
        Assert.Equal("Stopped", ServiceState("DLFaxMail"))
        Assert.Equal("Stopped", Field("dlstate").Text)
        Assert.Equal({"dLFaxMail service failed to stop."}, Press("StopButton"))
    End Sub

    <Fact>
    Public Sub UseLocal_TakesTheMachineNameAndShowsTheSmtpService()
        SetService("Simple Mail Transfer Protocol (SMTP)", "Running")
        OpenForm()
        CType(Field("LocalMS"), CheckBox).Checked = True
        Assert.Equal(SystemInformation.ComputerName, Field("mserver").Text)
        Assert.True(Field("smtpstate").Enabled)
        Assert.Equal("OK", Field("smtpstate").Text)
    End Sub

    <Fact>
    Public Sub InstallUninstall_RunsSetupToInstallThenRemoveTheService()
        OpenForm()
        Assert.Empty(Press("InstallButton"))
        Assert.Equal("Stopped", ServiceState("DLFaxMail"))
        Assert.Equal("Stopped", Field("dlstate").Text)
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(keyName)
            ' The constructor deleted the key, so finding it here shows that Setup created it.
            Assert.NotNull(key)
        End Using
        ' A second press finds the service installed, so Setup removes its state file.
        Assert.Empty(Press("InstallButton"))
        Assert.Equal("not installed", ServiceState("DLFaxMail"))
        Assert.Equal("Not found", Field("dlstate").Text)
    End Sub

    <Fact>
    Public Sub InstallUninstall_NeedsTheFaxService()
        OpenForm()
        SetService("Fax", "Stopped")
        Assert.Equal({"Please ensure that Fax service is running correctly before installing dLFaxMail"}, Press("InstallButton"))
        File.Delete(Path.Combine(services, "Fax"))
        Assert.Equal({"dLFaxMail service cannot be installed unless Fax service is installed"}, Press("InstallButton"))
        ' Neither refusal ran Setup.
        Assert.Equal("not installed", ServiceState("DLFaxMail"))
    End Sub

    <Fact>
    Public Sub ViewLog_OpensTheLogInNotepad()
        ' A notepad.exe of the test's own, first on PATH, writes down the file that it is given and,
        ' like the editor's window, stays a while for AppActivate to find it.
        Dim opened As String = Path.Combine(root, "opened")
        ' printf '%s' writes the argument with no newline, so the whole file can be compared with
        ' ReadAllText. The sleep keeps the process alive.
        File.WriteAllText(Path.Combine(root, "notepad.exe"), "#!/bin/sh" + vbLf + "printf '%s' ""$1"" > " + opened + vbLf + "sleep 5" + vbLf)
        ' Waits for chmod to finish, so the script is executable before the form runs it.
        Process.Start("chmod", "+x " + Path.Combine(root, "notepad.exe")).WaitForExit()
        Dim pathBefore As String = Environment.GetEnvironmentVariable("PATH")
        ' Uses the ":" separator. root comes first so this notepad.exe shadows any other one.
        Environment.SetEnvironmentVariable("PATH", root + ":" + pathBefore)
        Try
            File.WriteAllText(Path.Combine(home, "dlfaxmail.log"), "log")
            OpenForm()
            Field("inbox").Text = home
            Assert.Empty(Press("ViewLogButton"))
            Dim waited As Integer = 0
            ' The script runs asynchronously, so this waits at most about ten seconds. If the file
            ' never appears, ReadAllText throws and the test fails.
            Do Until File.Exists(opened) OrElse waited > 100
                Threading.Thread.Sleep(100)
                waited += 1
            Loop
            Assert.Equal(home + "\dlfaxmail.log", File.ReadAllText(opened))
        Finally
            Environment.SetEnvironmentVariable("PATH", pathBefore)
        End Try
    End Sub

    <Fact>
    Public Sub CopyFaxesDirectoryName_PutsThePathOnTheClipboard()
        OpenForm()
        Field("inbox").Text = home
        ' OK answers the create prompt. The folder is then created and its path copied.
        Assert.Equal({home + "\faxes does not exist. Would you like it to be created?"}, Press("CopyDirButton", DialogResult.OK))
        Assert.True(Directory.Exists(Path.Combine(home, "faxes")))
        Assert.Equal(home + "\faxes", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub FaxArchive_CountsTheFaxes_AndDeleteAllEmptiesIt()
        SetHomedir(home)
        ' Empty copy-to, LocalMS "0", polling "10", log level index "0" and a one-line body.
        File.WriteAllLines(Path.Combine(home, "faxmail.ini"), {"boss@example.com", "", "mail.example.com", "fax@example.com", "New fax", "0", "10", "0", "Body"})
        Directory.CreateDirectory(Path.Combine(home, "archive"))
        For Each name As String In {"fax1.tif", "fax2.tif", "fax3.tif"}
            File.WriteAllText(Path.Combine(home, "archive", name), "")
        Next
        OpenForm()
        Assert.Equal("3", Field("nofaxes").Text)
        ' Exactly one confirmation box appears. No leaves all three files in place.
        Assert.Single(Press("DeleteButton", DialogResult.No))
        Assert.Equal(3, Directory.GetFiles(Path.Combine(home, "archive")).Length)
        Assert.Single(Press("DeleteButton", DialogResult.Yes))
        Assert.Empty(Directory.GetFiles(Path.Combine(home, "archive")))
        ' The count is refreshed after the delete.
        Assert.Equal("0", Field("nofaxes").Text)
    End Sub

    ' Close ends the program's message loop, so the form runs in one here, as in the program, on
    ' a thread of its own that takes the loop's end with it.
    Private Function RunAndPressClose(ByVal changed As Boolean) As List(Of String)
        Dim messages As New List(Of String)
        ' Starts True because the unchanged run never tests visibility, so the assert at 404 still
        ' passes for it.
        Dim keptOpen As Boolean = True
        Dim program As New Threading.Thread(
            Sub()
                form = New Form1()
                ' Shown fires once Application.Run's loop is running, so Press and its timer work
                ' inside that loop.
                AddHandler form.Shown,
                    Sub()
                        If changed Then
                            Field("email").Text = "boss@example.com"
                            messages.AddRange(Press("CloseButton", DialogResult.No))
                            ' Read after No, while the form should still be open.
                            keptOpen = form.Visible
                        End If
                        messages.AddRange(Press("CloseButton", DialogResult.Yes))
                    End Sub
                Application.Run(form)
            End Sub)
        ' Windows Forms needs a single-threaded apartment, and it must be set before Start.
        program.SetApartmentState(Threading.ApartmentState.STA)
        program.Start()
        ' Returns only when Application.Run ends, so the test hangs if Close does not end the
        ' loop.
        program.Join()
        Assert.True(keptOpen)
        Return messages
    End Function

    <Fact>
    Public Sub Close_AsksOnceWhenChanged_AndNotOtherwise()
        ' An unchanged form closes with no box, even though a Yes is queued for one.
        Assert.Empty(RunAndPressClose(False))
        ' No keeps the window open; Yes closes it at once.
        Assert.Equal(2, RunAndPressClose(True).Count)
    End Sub

End Class
