' Runs a tray-resident settings window for the Windows service RDPShieldService, installing and
' starting that service whenever its status cannot be read. Three blocking thresholds are read
' from RDPShield.ini beside the executable at load, or written there with defaults 3, 60 and 15.
' They are shown in spin controls and written back each time a control changes once loading has
' finished. A timer calls CheckServiceStatus, which refreshes the status label and the start/stop
' button and, on every 360th call, the banner text from a web download. Flush and Uninstall delete
' every firewall rule whose name starts with RDPShield, through the Windows firewall COM policy.
Imports System
Imports Microsoft
Imports System.ServiceProcess
Imports NetFwTypeLib
Imports Telerik
Imports Telerik.WinControls




Public Class Form1

    ''' <summary>
    ''' Tray menu, filled once in Form1_Load and opened by NotifyIcon1_MouseDown on a right click.
    ''' </summary>
    Public mycontextMenu As New Telerik.WinControls.UI.RadContextMenu
    Public minimize_on_close = True
    ''' <summary>
    ''' These three thresholds are untyped. After loading from the ini file they hold the strings
    ''' IniReadValue returned, and after defaults or a spin change they hold numbers.
    ''' </summary>
    Public BlockOnFailureNumber
    Public BlockForNumMinutes
    Public CheckLastMinutesForFailures
    ''' <summary>
    ''' False by default, so ValueChanged events raised while the spin controls are being set up,
    ''' and the assignments in Form1_Load, do not write values back into the ini file.
    ''' </summary>
    Public Started As Boolean
    ''' <summary>
    ''' Counts CheckServiceStatus calls. At 360 calls it resets and the banner text is refreshed,
    ''' which is every six hours while the timer runs at 60000 ms.
    ''' </summary>
    Public CheckRDPText As Integer
    Structure RulesStructure
        Dim IP As String
        Dim Failures As Integer
        Dim TimeEnteredIntoFirewall As DateTime
        Dim TimeRemovedFromFirewall As DateTime
    End Structure

    Public Shared Rules As New List(Of RulesStructure)


    ''' <summary>
    ''' While minimize_on_close is True, closing only hides the form to the tray, except when Windows
    ''' shuts down or the user logs off. Quit and Uninstall set it False before calling Close so the
    ''' form can really close.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If minimize_on_close = True And e.CloseReason <> CloseReason.WindowsShutDown Then
            e.Cancel = True
            Me.Hide()
            Me.WindowState = FormWindowState.Minimized
        End If
    End Sub

    ''' <summary>
    ''' Resolves this machine's own addresses, and if any contains either fixed string, hides the
    ''' logo and banner and sets the form height to 300 instead of 408.
    ''' </summary>
    Sub CheckBranding()
        'need to make sure branding locked into the GUI
        Dim strHostName As String
        Dim nIP As System.Net.IPAddress()


        strHostName = System.Net.Dns.GetHostName()
        nIP = System.Net.Dns.GetHostAddresses(strHostName)

        Dim ValidBranding As Boolean = True

        For i As Integer = 0 To nIP.Length - 1
            If InStr(nIP(i).ToString, "203.0.113.70") > 0 Or InStr(nIP(i).ToString, "203.0.113.8") > 0 Then
                ValidBranding = False
                Exit For
            End If
        Next

        If ValidBranding = False Then
            PictureBox1.Visible = False
            RadLabel8.Visible = False

            Dim myWindowsDimension As New Size

            myWindowsDimension.Width = 478
            myWindowsDimension.Height = 300

            Me.Size = myWindowsDimension

        Else
            PictureBox1.Visible = True
            RadLabel8.Visible = True
            Dim myWindowsDimension As New Size

            myWindowsDimension.Width = 478
            myWindowsDimension.Height = 408

            Me.Size = myWindowsDimension
        End If

    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Started = False
        CheckRDPText = 0
        ' The download runs on the UI thread, so the form appears only after it finishes or fails.
        CheckNewMessageText()
        Dim Theme1 As New Theme()
        Telerik.WinControls.ThemeResolutionService.ApplicationThemeName = "TelerikMetroTouch"


        CheckBranding()


        NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        ' Mono's NotifyIcon(container) leaves the container empty. Added here, the icon is disposed with
        ' the form, and quitting does not stall on an icon left in the tray.
        Me.components.Add(NotifyIcon1)
        ' shield.ico must sit beside the executable; the Icon constructor throws if the file is
        ' missing.
        NotifyIcon1.Icon = New System.Drawing.Icon(Application.StartupPath & "\shield.ico")
        NotifyIcon1.Text = "Form1 (NotifyIcon example)"
        NotifyIcon1.Visible = True
        AddHandler NotifyIcon1.MouseDown, AddressOf NotifyIcon1_MouseDown

        'context menu here
        mycontextMenu.Items.Add(New Telerik.WinControls.UI.RadMenuHeaderItem("RDP Shield"))
        Dim item4 = New Telerik.WinControls.UI.RadMenuItem("Settings")
        AddHandler item4.Click, AddressOf settings_Click
        mycontextMenu.Items.Add(item4)
        Dim item5 = New Telerik.WinControls.UI.RadMenuItem("Quit")
        AddHandler item5.Click, AddressOf quit_Click
        mycontextMenu.Items.Add(item5)
        Dim item6 = New Telerik.WinControls.UI.RadMenuItem("Uninstall Service")
        AddHandler item6.Click, AddressOf uninstall_Click
        mycontextMenu.Items.Add(item6)


        ' An existing ini file means an earlier run, so the window starts hidden in the tray. On
        ' the first run it stays visible so the defaults can be reviewed.
        If System.IO.File.Exists(Application.StartupPath & "\RDPShield.ini") Then
            Dim myIniFile As New RDPShield.Ini.IniFile(Application.StartupPath & "\RDPShield.ini")
            'pull failed RDP Syetem login attempts from ini file
            BlockOnFailureNumber = myIniFile.IniReadValue("RDPShield", "BlockOnFailureNumber")
            CheckLastMinutesForFailures = myIniFile.IniReadValue("RDPShield", "CheckLastMinutesForFailures")
            BlockForNumMinutes = myIniFile.IniReadValue("RDPShield", "BlockForNumMinutes")
            ' Load runs while the form is being shown, so the Hide is posted to run after the Show.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
            Me.WindowState = FormWindowState.Minimized
        Else
            'ini file does not exist, create it!
            Dim myIniFile As New RDPShield.Ini.IniFile(Application.StartupPath & "\RDPShield.ini")
            myIniFile.IniWriteValue("RDPShield", "BlockOnFailureNumber", 3)
            myIniFile.IniWriteValue("RDPShield", "CheckLastMinutesForFailures", 60)
            myIniFile.IniWriteValue("RDPShield", "BlockForNumMinutes", 15)

            BlockOnFailureNumber = 3
            CheckLastMinutesForFailures = 60
            BlockForNumMinutes = 15
        End If
        ' Started is still False here, so these assignments do not trigger ini writes. Ini strings
        ' such as "3" are converted implicitly to the spin values.
        spnLoginAttempts.Value = BlockOnFailureNumber
        spnLastMinutes.Value = CheckLastMinutesForFailures
        spnMinutes.Value = BlockForNumMinutes
        Started = True

        ' The status is checked once right away, so the label is filled before the first timer
        ' tick a minute later.
        CheckServiceStatus()
        Timer1.Interval = 60000
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Reads the service status and updates the label and button. Reading Status on a service that
    ''' is not installed throws, and the catch installs the service with installutil, starts it with
    ''' sc, and reads the status again. Any failure along that path returns early, and the next tick
    ''' tries again.
    ''' </summary>
    Sub CheckServiceStatus()


        CheckRDPText = CheckRDPText + 1

        If CheckRDPText >= 360 Then
            CheckRDPText = 0
            CheckNewMessageText()
        End If
        ' The constructor does not contact the service; only reading Status does, so the Try
        ' surrounds that read.
        Dim myService As New System.ServiceProcess.ServiceController("RDPShieldService")
        Try
            lblStatus.Text = myService.Status.ToString
        Catch ex As Exception
            'the service is not installed

            'install it
            Dim myProcess As New System.Diagnostics.Process

            myProcess.StartInfo.FileName = Application.StartupPath & "\installutil.exe"
            myProcess.StartInfo.Arguments = " RDPShieldService.exe"
            ' RDPShieldService.exe is found next to this program, whatever the current directory.
            myProcess.StartInfo.WorkingDirectory = Application.StartupPath
            ' The runas verb asks for elevation and takes effect only with UseShellExecute True.
            myProcess.StartInfo.Verb = "runas"
            myProcess.StartInfo.UseShellExecute = True
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            Try
                myProcess.Start()
            Catch ex1 As System.ComponentModel.Win32Exception
                ' The elevation prompt was declined. The next tick asks again.
                Exit Sub
            End Try
            ' Installation must finish before sc can start the service.
            myProcess.WaitForExit()

            'start it
            Dim myProcess2 As New System.Diagnostics.Process

            myProcess2.StartInfo.FileName = "c:\windows\system32\sc.exe"
            myProcess2.StartInfo.Arguments = " start RDPShieldService"
            myProcess2.StartInfo.Verb = "runas"
            myProcess2.StartInfo.UseShellExecute = True
            myProcess2.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            Try
                myProcess2.Start()
            Catch ex1 As System.ComponentModel.Win32Exception
                Exit Sub
            End Try
            'now follow as per the usual
            myProcess2.WaitForExit()
            Try
                myService = New System.ServiceProcess.ServiceController("RDPShieldService")
                lblStatus.Text = myService.Status.ToString
                ' After a fresh start the timer polls every second until the status reaches
                ' Running or Stopped, which resets it to 60000 below.
                Timer1.Interval = 1000
            Catch ex2 As Exception

                Exit Sub
            End Try


        End Try

        If myService.Status = ServiceProcess.ServiceControllerStatus.Running Then


            btnStop.Text = "Stop RDPShield"
            btnStop.Enabled = True
            Timer1.Interval = 60000
        ElseIf myService.Status = ServiceProcess.ServiceControllerStatus.Stopped Then


            btnStop.Text = "Start RDPShield"
            btnStop.Enabled = True
            Timer1.Interval = 60000
        Else

            ' Pending states such as StartPending leave the interval unchanged, so one-second
            ' polling continues until the state settles.
            btnStop.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Launches an elevated sc stop or sc start without waiting for it. The status is read again
    ''' for the second test, so the two tests are not exclusive.
    ''' </summary>
    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        Dim myService As New System.ServiceProcess.ServiceController("RDPShieldService")
        If myService.Status = ServiceProcess.ServiceControllerStatus.Running Then
            btnStop.Enabled = False
            Dim myProcess As New System.Diagnostics.Process

            myProcess.StartInfo.FileName = "c:\windows\system32\sc.exe"
            myProcess.StartInfo.Arguments = " stop RDPShieldService"
            myProcess.StartInfo.Verb = "runas"
            myProcess.StartInfo.UseShellExecute = True
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ' A declined elevation prompt leaves the service as it is; CheckServiceStatus below
            ' enables the button again.
            Try
                myProcess.Start()
            Catch ex As System.ComponentModel.Win32Exception
            End Try

        End If
        If myService.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
            btnStop.Enabled = False

            Dim myProcess As New System.Diagnostics.Process

            myProcess.StartInfo.FileName = "c:\windows\system32\sc.exe"
            myProcess.StartInfo.Arguments = " start RDPShieldService"
            myProcess.StartInfo.Verb = "runas"
            myProcess.StartInfo.UseShellExecute = True
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            Try
                myProcess.Start()
            Catch ex As System.ComponentModel.Win32Exception
            End Try
        End If

        ' If this check sees a settled state it sets 60000, but the next line overrides it to
        ' 1000. Ticks then run every second until a settled state is seen on a tick.
        CheckServiceStatus()
        Timer1.Interval = 1000
    End Sub

    ''' <summary>
    ''' Brings the hidden form back from the tray.
    ''' </summary>
    Private Sub settings_Click()
        Me.WindowState = FormWindowState.Normal
        Me.Show()

    End Sub

    Private Sub uninstall_Click()
        ' The timer is paused while the dialog is open. A tick cannot then run CheckServiceStatus
        ' and reinstall the service.
        Timer1.Enabled = False

        Dim Answer As MsgBoxResult = MsgBox("This will remove the RDP Shield Service. The application will then exit. If you restart RDP Shield the service will be automatically reinstalled", MsgBoxStyle.YesNo)

        If (Answer = MsgBoxResult.Yes) Then
            '   Exit the program
            'uninstall entry
            Dim myProcess As New System.Diagnostics.Process

            myProcess.StartInfo.FileName = Application.StartupPath & "\installutil.exe"
            ' The /u switch makes installutil uninstall the service. The process is not waited on.
            myProcess.StartInfo.Arguments = " /u RDPShieldService.exe"
            myProcess.StartInfo.WorkingDirectory = Application.StartupPath
            myProcess.StartInfo.Verb = "runas"
            myProcess.StartInfo.UseShellExecute = True
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            Try
                myProcess.Start()
            Catch ex As System.ComponentModel.Win32Exception
                ' A declined elevation prompt keeps the service, as answering No does.
                Timer1.Enabled = True
                Exit Sub
            End Try
            RemoveAllFirewallBlocks()

            ' Lets FormClosing actually close the form instead of hiding it.
            minimize_on_close = False

            Me.Close()
            Application.Exit()
            End
        Else
            Timer1.Enabled = True
        End If

    End Sub

    Private Sub quit_Click()
        ' If reading the service status throws, for example because the service is missing,
        ' control jumps to normalclose and the program exits without asking.
        On Error GoTo normalclose
        'check if RDPShieldService is running first!
        Dim myService As New System.ServiceProcess.ServiceController("RDPShieldService")
        If myService.Status = ServiceProcess.ServiceControllerStatus.Running Then
            Dim Answer As MsgBoxResult = MsgBox("Quitting will leave the RDP Shield Service running. If you want to stop RDP Shield you need to stop the service using the 'Stop RDPShield' button. Are you sure you want to quit?", MsgBoxStyle.YesNo)

            If (Answer = MsgBoxResult.Yes) Then

                '   Exit the program
                minimize_on_close = False

                Me.Close()
                Application.Exit()

            Else
                'cancel

            End If
            ' Skips the normal close path below, so answering No leaves the program running in the
            ' tray.
            Exit Sub
        End If
normalclose:

        '   Exit the program
        minimize_on_close = False

        Me.Close()
        Application.Exit()
    End Sub


    Private Sub NotifyIcon1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Left and middle clicks do nothing; only the right button opens the menu.
        If (e.Button <> MouseButtons.Right) Then

        Else
            mycontextMenu.Show(MousePosition)
        End If


    End Sub

    ''' <summary>
    ''' Binds late to the firewall policy object and removes, by name, each rule whose first nine
    ''' characters are exactly RDPShield. Rules named RDPShield-1 or RDPShield match, while
    ''' rdpshield does not.
    ''' </summary>
    Sub RemoveAllFirewallBlocks()
        'list all rules, and remove all rules that start with RDPShield
        Dim fwPolicy2 As INetFwPolicy2 = CType(CreateObject("HNetCfg.FwPolicy2"), INetFwPolicy2)

        Dim Rule As INetFwRule

        For Each Rule In fwPolicy2.Rules


            If Microsoft.VisualBasic.Left(Rule.Name, 9) = "RDPShield" Then
                fwPolicy2.Rules.Remove(Rule.Name)
            End If

        Next

    End Sub
    Private Sub btnFlush_Click(sender As Object, e As EventArgs) Handles btnFlush.Click
        'remove all block rules
        RemoveAllFirewallBlocks()
        ' The rules are deleted only at this moment; new rules may still be added afterwards.
        MsgBox("All Blocks Have Been Flushed Temporarily.")

    End Sub

    ''' <summary>
    ''' Each of the three spin handlers writes one key to the ini file and updates the matching
    ''' field. The Started guard stops them from writing during startup.
    ''' </summary>
    Private Sub spnLastMinutes_ValueChanged(sender As Object, e As EventArgs) Handles spnLastMinutes.ValueChanged
        If Started = True Then


            Dim myIniFile As New RDPShield.Ini.IniFile(Application.StartupPath & "\RDPShield.ini")
            myIniFile.IniWriteValue("RDPShield", "CheckLastMinutesForFailures", spnLastMinutes.Value)
            CheckLastMinutesForFailures = spnLastMinutes.Value
        End If


    End Sub

    Private Sub spnMinutes_ValueChanged(sender As Object, e As EventArgs) Handles spnMinutes.ValueChanged
        If Started = True Then

            Dim myIniFile As New RDPShield.Ini.IniFile(Application.StartupPath & "\RDPShield.ini")
            myIniFile.IniWriteValue("RDPShield", "BlockForNumMinutes", spnMinutes.Value)
            BlockForNumMinutes = spnMinutes.Value
        End If

    End Sub

    Private Sub spnLoginAttempts_ValueChanged(sender As Object, e As EventArgs) Handles spnLoginAttempts.ValueChanged
        If Started = True Then


            Dim myIniFile As New RDPShield.Ini.IniFile(Application.StartupPath & "\RDPShield.ini")
            myIniFile.IniWriteValue("RDPShield", "BlockOnFailureNumber", spnLoginAttempts.Value)
            BlockOnFailureNumber = spnLoginAttempts.Value
        End If

    End Sub

    ''' <summary>
    ''' Runs at the interval CheckServiceStatus and btnStop_Click last set, 60000 or 1000 ms.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        CheckServiceStatus()
    End Sub

    Private Sub RadButton1_Click(sender As Object, e As EventArgs) Handles RadButton1.Click
        ' The log is opened through the shell with whatever program is associated with .txt files.
        If System.IO.File.Exists(Application.StartupPath & "\RDPShieldLog.txt") Then

            System.Diagnostics.Process.Start(Application.StartupPath & "\RDPShieldLog.txt")

        Else
            MsgBox("There has been no failed login activity logged at this time.")

        End If


    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' Opens the fixed web page in the default browser.
        Dim website As New ProcessStartInfo("http://www.example-host.example/")
        System.Diagnostics.Process.Start(website)
    End Sub

    Private Sub PictureBox1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox1.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub PictureBox1_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox1.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Downloads banner text and applies it only when it is longer than 10 characters. Shorter
    ''' text, or any failure, keeps the banner as it is.
    ''' </summary>
    Sub CheckNewMessageText()
        Try
            Dim DownloadString As String

            Dim wc As New System.Net.WebClient()

            ' Any exception, such as no network, is swallowed by the empty Catch, so startup and
            ' status checks never fail because of this download.
            DownloadString = wc.DownloadString("http://www.example-host.example/rdpshield.txt")
            If Len(DownloadString) > 10 Then
                RadLabel8.Text = DownloadString
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class

 
