''' <summary>
''' Each test starts from no ini file, no installed service and no firewall rules, and shows a new
''' Form1 as the program does; the service and firewall stand-ins keep their state in files.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The form keeps its settings in this file, as the first test shows, and the constructor
    ''' deletes it so settings never carry over between tests.
    ''' </summary>
    Dim IniPath As String = Application.StartupPath & "/RDPShield.ini"
    ''' <summary>
    ''' The service-control stub is built under this name beside the tests, and WhileMissing renames
    ''' it to imitate a declined elevation prompt.
    ''' </summary>
    Dim InstallUtilPath As String = Application.StartupPath & "/installutil.exe"
    Dim MyForm As RDPShield.Form1
    Dim MessageText As String
    ''' <summary>
    ''' Kept in a field so Dispose can stop a polling timer that never found a message box.
    ''' </summary>
    Dim Helper As Timer

    ''' <summary>
    ''' xUnit creates a new instance for each test, so this reset runs before every test.
    ''' </summary>
    Public Sub New()
        File.Delete(IniPath)
        File.Delete(ServiceController.TableFile)
        File.Delete(FwPolicy2.RulesFile)
        ' An empty file stands for the service program, which is not part of this project.
        File.WriteAllText(Application.StartupPath & "/RDPShieldService.exe", "")
    End Sub

    ''' <summary>
    ''' Tests also call Dispose midway to end one form before starting another, and xUnit calls it
    ''' again after the test, so it can run on a form that is already disposed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        MyForm.minimize_on_close = False
        MyForm.Dispose()
        If Helper IsNot Nothing Then Helper.Dispose()
    End Sub

    Sub StartForm()
        ' Show returns at once, unlike ShowDialog, so the test keeps driving the form on its own
        ' thread.
        MyForm = New RDPShield.Form1
        MyForm.Show()
    End Sub

    ' Answers the next message box with Reply and keeps its text in MessageText.
    Sub AnswerNextMessage(Reply As DialogResult)
        ' Cleared first, so a test can read Nothing as proof that no message box appeared, as
        ' QuitAsksOnlyWhileTheServiceRuns does.
        MessageText = Nothing
        ' A Windows Forms timer ticks on the UI thread while the message box's modal loop pumps
        ' messages, so it can answer a box that blocks the test's click; it polls every 100 ms.
        Helper = New Timer With {.Interval = 100, .Enabled = True}
        AddHandler Helper.Tick, Sub()
                                    For Each OpenForm As Form In Application.OpenForms
                                        If OpenForm.GetType.Name = "MessageBoxForm" Then
                                            ' Disposed on the first match, so this call answers
                                            ' one box only.
                                            Helper.Dispose()
                                            MessageText = OpenForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(OpenForm)
                                            ' Setting DialogResult on a modal form closes it and
                                            ' returns that value to whoever showed it.
                                            OpenForm.DialogResult = Reply
                                            Exit For
                                        End If
                                    Next
                                End Sub
    End Sub

    ' Runs Action while Program cannot be started, as when its elevation prompt is declined.
    Sub WhileMissing(Program As String, Action As Action)
        ' With the file renamed away, any launch of it fails; Finally puts it back even when
        ' Action throws, so later tests still find it.
        File.Move(Program, Program & ".off")
        Try
            Action()
        Finally
            File.Move(Program & ".off", Program)
        End Try
    End Sub

    Function ServiceStatus() As String
        Try
            ' A new controller is made on every call because a controller keeps the status it read
            ' first; the stub throws for a name missing from its table, which is reported as Not
            ' installed.
            Return New ServiceController("RDPShieldService").Status.ToString
        Catch ex As Exception
            Return "Not installed"
        End Try
    End Function

    <Fact>
    Sub StartWritesTheDefaultsOnceAndLaterReadsTheIni()
        StartForm()
        ' With no ini present the form writes the defaults 3, 60 and 15 under one section.
        Assert.Equal({"[RDPShield]", "BlockOnFailureNumber=3", "CheckLastMinutesForFailures=60", "BlockForNumMinutes=15"}, File.ReadAllLines(IniPath))
        Assert.Equal({3D, 60D, 15D}, {MyForm.spnLoginAttempts.Value, MyForm.spnLastMinutes.Value, MyForm.spnMinutes.Value})
        ' Ends this form so the next StartForm reads the rewritten file.
        Dispose()

        File.WriteAllLines(IniPath, {"[RDPShield]", "BlockOnFailureNumber=5", "CheckLastMinutesForFailures=30", "BlockForNumMinutes=120"})
        StartForm()
        Assert.Equal({5D, 30D, 120D}, {MyForm.spnLoginAttempts.Value, MyForm.spnLastMinutes.Value, MyForm.spnMinutes.Value})
    End Sub

    <Fact>
    Sub ChangedSpinnersAreWrittenToTheIniButNotWhileLoading()
        File.WriteAllLines(IniPath, {"[RDPShield]", "BlockOnFailureNumber=5", "CheckLastMinutesForFailures=30", "BlockForNumMinutes=120"})
        ' An old write time lets the check below show that loading the values into the spinners
        ' did not write the file back.
        File.SetLastWriteTime(IniPath, New DateTime(2020, 1, 1))
        StartForm()
        Assert.Equal(2020, File.GetLastWriteTime(IniPath).Year)

        ' Each spinner change must reach the ini, read back here through IniFile itself.
        MyForm.spnLoginAttempts.Value = 7
        MyForm.spnLastMinutes.Value = 45
        MyForm.spnMinutes.Value = 90
        Dim MyIniFile As New RDPShield.Ini.IniFile(IniPath)
        Assert.Equal({"7", "45", "90"}, {MyIniFile.IniReadValue("RDPShield", "BlockOnFailureNumber"), MyIniFile.IniReadValue("RDPShield", "CheckLastMinutesForFailures"), MyIniFile.IniReadValue("RDPShield", "BlockForNumMinutes")})
    End Sub

    <Fact>
    Sub StartInstallsAndStartsAMissingService()
        ' The program may be started from any folder.
        Environment.CurrentDirectory = Path.GetTempPath()
        StartForm()
        Assert.Equal("Running", ServiceStatus())
        Assert.Equal("Running", MyForm.lblStatus.Text)
        Assert.Equal("Stop RDPShield", MyForm.btnStop.Text)

        ' Deleting the table uninstalls the service; a check made while installutil.exe is missing
        ' cannot reinstall it, and the next check, made with the file back, does.
        File.Delete(ServiceController.TableFile)
        WhileMissing(InstallUtilPath, AddressOf MyForm.CheckServiceStatus)
        Assert.Equal("Not installed", ServiceStatus())
        MyForm.CheckServiceStatus()
        Assert.Equal("Running", ServiceStatus())
    End Sub

    <Fact>
    Sub StopButtonStopsARunningServiceAndStartsAStoppedOne()
        StartForm()
        MyForm.btnStop.PerformClick()
        ' SpinUntil waits up to 10 seconds, so the status may change some time after the click
        ' returns.
        Assert.True(Threading.SpinWait.SpinUntil(Function() ServiceStatus() = "Stopped", 10000))
        MyForm.CheckServiceStatus()
        Assert.Equal("Stopped", MyForm.lblStatus.Text)
        Assert.Equal("Start RDPShield", MyForm.btnStop.Text)

        MyForm.btnStop.PerformClick()
        Assert.True(Threading.SpinWait.SpinUntil(Function() ServiceStatus() = "Running", 10000))

        MyForm.CheckServiceStatus()
        ' With sc.exe gone the click changes nothing: the service stays running and the button is
        ' enabled again.
        WhileMissing("/windows/system32/sc.exe", AddressOf MyForm.btnStop.PerformClick)
        Assert.True(MyForm.btnStop.Enabled)
        Assert.Equal("Running", ServiceStatus())
    End Sub

    <Fact>
    Sub FlushRemovesOnlyTheRDPShieldRules()
        ' Two rules carry the exact-case prefix, one does not, and one has it only in lower case;
        ' only the first two may go.
        File.WriteAllLines(FwPolicy2.RulesFile, {"RDPShield 198.51.100.7", "RDPShield 198.51.100.9", "Remote Desktop", "rdpshield lower"})
        StartForm()
        AnswerNextMessage(DialogResult.OK)
        MyForm.btnFlush.PerformClick()
        Assert.Equal({"Remote Desktop", "rdpshield lower"}, File.ReadAllLines(FwPolicy2.RulesFile))
        Assert.Equal("All Blocks Have Been Flushed Temporarily.", MessageText)
    End Sub

    <Fact>
    Sub ViewLogsWithoutALogSaysSo()
        StartForm()
        AnswerNextMessage(DialogResult.OK)
        MyForm.RadButton1.PerformClick()
        Assert.Equal("There has been no failed login activity logged at this time.", MessageText)
    End Sub

    <Fact>
    Sub TrayMenuHoldsItsItemsAndSettingsShowsTheHiddenWindow()
        StartForm()
        ' The order matters: the tests below reach Settings, Quit and Uninstall Service by index
        ' 1, 2 and 3.
        Assert.Equal({"RDP Shield", "Settings", "Quit", "Uninstall Service"}, MyForm.mycontextMenu.Items.Cast(Of ToolStripItem).Select(Function(Item) Item.Text))
        MyForm.Hide()
        MyForm.mycontextMenu.Items(1).PerformClick()
        Assert.True(MyForm.Visible)
        Assert.Equal(FormWindowState.Normal, MyForm.WindowState)
    End Sub

    ' Each Application.Exit of Quit leaves a quit message for this thread. DoEvents takes it, so
    ' later message boxes still wait for their answer.
    <Fact>
    Sub QuitAsksOnlyWhileTheServiceRuns()
        StartForm()
        AnswerNextMessage(DialogResult.No)
        ' While the service runs, Quit asks first, and No keeps the form.
        MyForm.mycontextMenu.Items(2).PerformClick()
        Assert.NotNull(MessageText)
        Assert.False(MyForm.IsDisposed)
        AnswerNextMessage(DialogResult.Yes)
        MyForm.mycontextMenu.Items(2).PerformClick()
        Assert.True(MyForm.IsDisposed)
        Application.DoEvents()

        StartForm()
        ' With the service table gone, Quit must close the form without any message box, so
        ' MessageText stays Nothing.
        File.Delete(ServiceController.TableFile)
        AnswerNextMessage(DialogResult.No)
        MyForm.mycontextMenu.Items(2).PerformClick()
        Assert.Null(MessageText)
        Assert.True(MyForm.IsDisposed)
        Application.DoEvents()
    End Sub

    ' Answering Yes ends the whole process, so Yes is tried only with the uninstall declined.
    <Fact>
    Sub UninstallAnsweredNoOrDeclinedKeepsTheServiceAndTheTimer()
        StartForm()
        AnswerNextMessage(DialogResult.No)
        MyForm.mycontextMenu.Items(3).PerformClick()
        Assert.NotNull(MessageText)
        Assert.True(MyForm.Timer1.Enabled)
        Assert.Equal("Running", ServiceStatus())

        AnswerNextMessage(DialogResult.Yes)
        ' Yes followed by an install tool that cannot start stands for a declined uninstall, so
        ' the process keeps going and the test can check the timer.
        WhileMissing(InstallUtilPath, AddressOf MyForm.mycontextMenu.Items(3).PerformClick)
        Assert.True(MyForm.Timer1.Enabled)
        Assert.False(MyForm.IsDisposed)
    End Sub

    <Fact>
    Sub ClosingTheWindowHidesIt()
        StartForm()
        ' Close must only hide the form; Dispose clears minimize_on_close before disposing it.
        MyForm.Close()
        Assert.False(MyForm.IsDisposed)
        Assert.False(MyForm.Visible)
    End Sub

    <Fact>
    Sub BrandingShowsTheAdvertOnOtherHosts()
        StartForm()
        Assert.True(MyForm.RadLabel8.Visible)
        Assert.True(MyForm.PictureBox1.Visible)
        ' The form is expected 408 pixels high while the advert label and picture are shown.
        Assert.Equal(408, MyForm.Height)
    End Sub

    <Fact>
    Sub AdvertPictureShowsTheHandCursorWhileHovered()
        StartForm()
        ' OnMouseEnter and OnMouseLeave are protected on Control, so reflection raises them on the
        ' picture, and the assertions check the form's cursor, not the picture's.
        Dim RaiseMouseEvent = Sub(Name As String) GetType(Control).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MyForm.PictureBox1, {EventArgs.Empty})
        RaiseMouseEvent("OnMouseEnter")
        Assert.Equal(Cursors.Hand, MyForm.Cursor)
        RaiseMouseEvent("OnMouseLeave")
        Assert.Equal(Cursors.Default, MyForm.Cursor)
    End Sub

    <Fact>
    Sub FailedMessageDownloadKeepsTheAdvertText()
        StartForm()
        ' Without a downloaded message, the label keeps its advert text.
        Assert.Equal("Support RDP Shield and buy your VPS hosting at:", MyForm.RadLabel8.Text)
    End Sub

End Class
