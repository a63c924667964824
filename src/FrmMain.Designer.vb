<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TxtInterval = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ChkAutoLogin = New System.Windows.Forms.CheckBox()
        Me.BtnExitApp = New System.Windows.Forms.Button()
        Me.BtnSaveInterval = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnCallAPIManual = New System.Windows.Forms.Button()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TrayMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuUpdateIP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowApplicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TrayMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        '
        'TxtInterval
        '
        Me.TxtInterval.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInterval.Location = New System.Drawing.Point(92, 8)
        Me.TxtInterval.Name = "TxtInterval"
        Me.TxtInterval.Size = New System.Drawing.Size(78, 27)
        Me.TxtInterval.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 19)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Interval:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ChkAutoLogin)
        Me.Panel1.Controls.Add(Me.BtnExitApp)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.BtnSaveInterval)
        Me.Panel1.Controls.Add(Me.TxtInterval)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(496, 72)
        Me.Panel1.TabIndex = 4
        '
        'ChkAutoLogin
        '
        Me.ChkAutoLogin.AutoSize = True
        Me.ChkAutoLogin.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ChkAutoLogin.Location = New System.Drawing.Point(93, 45)
        Me.ChkAutoLogin.Name = "ChkAutoLogin"
        Me.ChkAutoLogin.Size = New System.Drawing.Size(267, 23)
        Me.ChkAutoLogin.TabIndex = 5
        Me.ChkAutoLogin.Text = "Start without send activation code"
        Me.ChkAutoLogin.UseVisualStyleBackColor = True
        '
        'BtnExitApp
        '
        Me.BtnExitApp.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnExitApp.Image = My.Resources.Resources._exit
        Me.BtnExitApp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnExitApp.Location = New System.Drawing.Point(334, 9)
        Me.BtnExitApp.Name = "BtnExitApp"
        Me.BtnExitApp.Size = New System.Drawing.Size(150, 27)
        Me.BtnExitApp.TabIndex = 4
        Me.BtnExitApp.Text = "Exit Application"
        Me.BtnExitApp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnExitApp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnExitApp.UseVisualStyleBackColor = True
        '
        'BtnSaveInterval
        '
        Me.BtnSaveInterval.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSaveInterval.Image = My.Resources.Resources._19
        Me.BtnSaveInterval.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSaveInterval.Location = New System.Drawing.Point(176, 9)
        Me.BtnSaveInterval.Name = "BtnSaveInterval"
        Me.BtnSaveInterval.Size = New System.Drawing.Size(136, 27)
        Me.BtnSaveInterval.TabIndex = 0
        Me.BtnSaveInterval.Text = "Save"
        Me.BtnSaveInterval.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnSaveInterval.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.BtnCallAPIManual)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 72)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(496, 190)
        Me.Panel2.TabIndex = 5
        '
        'BtnCallAPIManual
        '
        Me.BtnCallAPIManual.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnCallAPIManual.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCallAPIManual.Image = My.Resources.Resources._383083_refresh_reload_icon_new
        Me.BtnCallAPIManual.Location = New System.Drawing.Point(0, 0)
        Me.BtnCallAPIManual.Name = "BtnCallAPIManual"
        Me.BtnCallAPIManual.Size = New System.Drawing.Size(496, 190)
        Me.BtnCallAPIManual.TabIndex = 1
        Me.BtnCallAPIManual.Text = "Update IP"
        Me.BtnCallAPIManual.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtnCallAPIManual.UseVisualStyleBackColor = True
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.ContextMenuStrip = Me.TrayMenu
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Obsanex.sa"
        Me.NotifyIcon1.Visible = True
        '
        'TrayMenu
        '
        Me.TrayMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuUpdateIP, Me.ShowApplicationToolStripMenuItem, Me.ToolStripSeparator1, Me.MnuExit})
        Me.TrayMenu.Name = "TrayMenu"
        Me.TrayMenu.Size = New System.Drawing.Size(168, 76)
        Me.TrayMenu.Text = "Menu"
        '
        'MnuUpdateIP
        '
        Me.MnuUpdateIP.Image = My.Resources.Resources._383083_refresh_reload_icon_16x16
        Me.MnuUpdateIP.Name = "MnuUpdateIP"
        Me.MnuUpdateIP.Size = New System.Drawing.Size(167, 22)
        Me.MnuUpdateIP.Text = "Update IP"
        '
        'ShowApplicationToolStripMenuItem
        '
        Me.ShowApplicationToolStripMenuItem.Image = My.Resources.Resources.icons8_expand_16
        Me.ShowApplicationToolStripMenuItem.Name = "ShowApplicationToolStripMenuItem"
        Me.ShowApplicationToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ShowApplicationToolStripMenuItem.Text = "Show Application"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(164, 6)
        '
        'MnuExit
        '
        Me.MnuExit.Image = My.Resources.Resources._exit
        Me.MnuExit.Name = "MnuExit"
        Me.MnuExit.Size = New System.Drawing.Size(167, 22)
        Me.MnuExit.Text = "Exit"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 262)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Obsanex"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TrayMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BtnSaveInterval As System.Windows.Forms.Button
    Friend WithEvents BtnCallAPIManual As System.Windows.Forms.Button
    Friend WithEvents TxtInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents TrayMenu As ContextMenuStrip
    Friend WithEvents MnuUpdateIP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowApplicationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BtnExitApp As Button
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ChkAutoLogin As CheckBox
End Class
