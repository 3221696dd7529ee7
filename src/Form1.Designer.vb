<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TelerikMetroTouchTheme1 = New Telerik.WinControls.Themes.TelerikMetroTouchTheme()
        Me.RadThemeManager1 = New Telerik.WinControls.RadThemeManager()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.spnLoginAttempts = New Telerik.WinControls.UI.RadSpinEditor()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.spnMinutes = New Telerik.WinControls.UI.RadSpinEditor()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.btnStop = New Telerik.WinControls.UI.RadButton()
        Me.lblStatus = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.btnFlush = New Telerik.WinControls.UI.RadButton()
        Me.RadContextMenu1 = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.spnLastMinutes = New Telerik.WinControls.UI.RadSpinEditor()
        Me.RadLabel7 = New Telerik.WinControls.UI.RadLabel()
        Me.ServiceController1 = New System.ServiceProcess.ServiceController()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.RadButton1 = New Telerik.WinControls.UI.RadButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnLoginAttempts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnFlush, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnLastMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(47, 7)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(97, 23)
        Me.RadLabel1.TabIndex = 0
        Me.RadLabel1.Text = "Block IP After"
        Me.RadLabel1.ThemeName = "TelerikMetroTouch"
        '
        'spnLoginAttempts
        '
        Me.spnLoginAttempts.Location = New System.Drawing.Point(150, 0)
        Me.spnLoginAttempts.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.spnLoginAttempts.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnLoginAttempts.MinimumSize = New System.Drawing.Size(100, 0)
        Me.spnLoginAttempts.Name = "spnLoginAttempts"
        '
        '
        '
        Me.spnLoginAttempts.RootElement.MinSize = New System.Drawing.Size(100, 0)
        Me.spnLoginAttempts.ShowBorder = False
        Me.spnLoginAttempts.Size = New System.Drawing.Size(100, 30)
        Me.spnLoginAttempts.TabIndex = 1
        Me.spnLoginAttempts.TabStop = False
        Me.spnLoginAttempts.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnLoginAttempts.ThemeName = "TelerikMetroTouch"
        Me.spnLoginAttempts.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(256, 7)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(153, 23)
        Me.RadLabel2.TabIndex = 1
        Me.RadLabel2.Text = "Failed Login Attempts"
        Me.RadLabel2.ThemeName = "TelerikMetroTouch"
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(256, 101)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(61, 23)
        Me.RadLabel3.TabIndex = 3
        Me.RadLabel3.Text = "Minutes"
        Me.RadLabel3.ThemeName = "TelerikMetroTouch"
        '
        'spnMinutes
        '
        Me.spnMinutes.Location = New System.Drawing.Point(122, 94)
        Me.spnMinutes.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.spnMinutes.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnMinutes.MinimumSize = New System.Drawing.Size(100, 0)
        Me.spnMinutes.Name = "spnMinutes"
        '
        '
        '
        Me.spnMinutes.RootElement.MinSize = New System.Drawing.Size(100, 0)
        Me.spnMinutes.ShowBorder = False
        Me.spnMinutes.Size = New System.Drawing.Size(128, 30)
        Me.spnMinutes.TabIndex = 4
        Me.spnMinutes.TabStop = False
        Me.spnMinutes.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnMinutes.ThemeName = "TelerikMetroTouch"
        Me.spnMinutes.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(47, 101)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(69, 23)
        Me.RadLabel4.TabIndex = 2
        Me.RadLabel4.Text = "Block For"
        Me.RadLabel4.ThemeName = "TelerikMetroTouch"
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(13, 181)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(140, 32)
        Me.btnStop.TabIndex = 5
        Me.btnStop.Text = "Start RDPShield"
        Me.btnStop.ThemeName = "TelerikMetroTouch"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(244, 140)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(64, 23)
        Me.lblStatus.TabIndex = 5
        Me.lblStatus.Text = "Stopped"
        Me.lblStatus.ThemeName = "TelerikMetroTouch"
        '
        'RadLabel6
        '
        Me.RadLabel6.Location = New System.Drawing.Point(135, 140)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(103, 23)
        Me.RadLabel6.TabIndex = 4
        Me.RadLabel6.Text = "Service Status:"
        Me.RadLabel6.ThemeName = "TelerikMetroTouch"
        '
        'btnFlush
        '
        Me.btnFlush.Location = New System.Drawing.Point(168, 181)
        Me.btnFlush.Name = "btnFlush"
        Me.btnFlush.Size = New System.Drawing.Size(140, 32)
        Me.btnFlush.TabIndex = 6
        Me.btnFlush.Text = "Flush All Blocks"
        Me.btnFlush.ThemeName = "TelerikMetroTouch"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(269, 53)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(61, 23)
        Me.RadLabel5.TabIndex = 6
        Me.RadLabel5.Text = "Minutes"
        Me.RadLabel5.ThemeName = "TelerikMetroTouch"
        '
        'spnLastMinutes
        '
        Me.spnLastMinutes.Location = New System.Drawing.Point(135, 46)
        Me.spnLastMinutes.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.spnLastMinutes.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnLastMinutes.MinimumSize = New System.Drawing.Size(100, 0)
        Me.spnLastMinutes.Name = "spnLastMinutes"
        '
        '
        '
        Me.spnLastMinutes.RootElement.MinSize = New System.Drawing.Size(100, 0)
        Me.spnLastMinutes.ShowBorder = False
        Me.spnLastMinutes.Size = New System.Drawing.Size(128, 30)
        Me.spnLastMinutes.TabIndex = 7
        Me.spnLastMinutes.TabStop = False
        Me.spnLastMinutes.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnLastMinutes.ThemeName = "TelerikMetroTouch"
        Me.spnLastMinutes.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'RadLabel7
        '
        Me.RadLabel7.Location = New System.Drawing.Point(47, 53)
        Me.RadLabel7.Name = "RadLabel7"
        Me.RadLabel7.Size = New System.Drawing.Size(79, 23)
        Me.RadLabel7.TabIndex = 5
        Me.RadLabel7.Text = "In The Last"
        Me.RadLabel7.ThemeName = "TelerikMetroTouch"
        '
        'ServiceController1
        '
        '
        'Timer1
        '
        '
        'RadButton1
        '
        Me.RadButton1.Location = New System.Drawing.Point(324, 181)
        Me.RadButton1.Name = "RadButton1"
        Me.RadButton1.Size = New System.Drawing.Size(140, 32)
        Me.RadButton1.TabIndex = 7
        Me.RadButton1.Text = "View Logs"
        Me.RadButton1.ThemeName = "TelerikMetroTouch"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(50, 274)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(359, 63)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = "ExampleHost.example"
        '
        'RadLabel8
        '
        Me.RadLabel8.Location = New System.Drawing.Point(62, 245)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(335, 23)
        Me.RadLabel8.TabIndex = 6
        Me.RadLabel8.Text = "Support RDP Shield and buy your VPS hosting at:"
        Me.RadLabel8.ThemeName = "TelerikMetroTouch"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 359)
        Me.Controls.Add(Me.RadLabel8)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.RadButton1)
        Me.Controls.Add(Me.RadLabel5)
        Me.Controls.Add(Me.btnFlush)
        Me.Controls.Add(Me.spnLastMinutes)
        Me.Controls.Add(Me.RadLabel7)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.RadLabel6)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.spnMinutes)
        Me.Controls.Add(Me.RadLabel4)
        Me.Controls.Add(Me.spnLoginAttempts)
        Me.Controls.Add(Me.RadLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.Text = "RDP Shield"
        Me.ThemeName = "TelerikMetroTouch"
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnLoginAttempts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnFlush, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnLastMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TelerikMetroTouchTheme1 As Telerik.WinControls.Themes.TelerikMetroTouchTheme
    Friend WithEvents RadThemeManager1 As Telerik.WinControls.RadThemeManager
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents spnLoginAttempts As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents spnMinutes As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnStop As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblStatus As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnFlush As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadContextMenu1 As Telerik.WinControls.UI.RadContextMenu
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents spnLastMinutes As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents RadLabel7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ServiceController1 As System.ServiceProcess.ServiceController
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents RadButton1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel

End Class
