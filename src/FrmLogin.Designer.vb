<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLogin))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtUserName = New System.Windows.Forms.TextBox()
        Me.BtnLogin = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BtnCloseVerification = New System.Windows.Forms.Button()
        Me.BtnSendVerification = New System.Windows.Forms.Button()
        Me.TxtVerificationCode = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BtnCloseSendVer = New System.Windows.Forms.Button()
        Me.BtnSendVerTo = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbVerifyNumbers = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bearer Token:"
        '
        'TxtUserName
        '
        Me.TxtUserName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUserName.Location = New System.Drawing.Point(113, 15)
        Me.TxtUserName.Name = "TxtUserName"
        Me.TxtUserName.Size = New System.Drawing.Size(198, 27)
        Me.TxtUserName.TabIndex = 1
        '
        'BtnLogin
        '
        Me.BtnLogin.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnLogin.Location = New System.Drawing.Point(102, 81)
        Me.BtnLogin.Name = "BtnLogin"
        Me.BtnLogin.Size = New System.Drawing.Size(198, 35)
        Me.BtnLogin.TabIndex = 4
        Me.BtnLogin.Text = "Log in"
        Me.BtnLogin.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.TxtUserName)
        Me.Panel1.Controls.Add(Me.BtnLogin)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(330, 165)
        Me.Panel1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.BtnCloseSendVer)
        Me.Panel2.Controls.Add(Me.BtnSendVerTo)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.CmbVerifyNumbers)
        Me.Panel2.Location = New System.Drawing.Point(187, 15)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(327, 158)
        Me.Panel2.TabIndex = 5
        Me.Panel2.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.BtnCloseVerification)
        Me.Panel3.Controls.Add(Me.BtnSendVerification)
        Me.Panel3.Controls.Add(Me.TxtVerificationCode)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Location = New System.Drawing.Point(-26, 53)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(324, 158)
        Me.Panel3.TabIndex = 53
        Me.Panel3.Visible = False
        '
        'BtnCloseVerification
        '
        Me.BtnCloseVerification.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCloseVerification.Location = New System.Drawing.Point(160, 89)
        Me.BtnCloseVerification.Name = "BtnCloseVerification"
        Me.BtnCloseVerification.Size = New System.Drawing.Size(108, 28)
        Me.BtnCloseVerification.TabIndex = 53
        Me.BtnCloseVerification.Text = "Close"
        Me.BtnCloseVerification.UseVisualStyleBackColor = True
        '
        'BtnSendVerification
        '
        Me.BtnSendVerification.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSendVerification.Location = New System.Drawing.Point(46, 89)
        Me.BtnSendVerification.Name = "BtnSendVerification"
        Me.BtnSendVerification.Size = New System.Drawing.Size(108, 28)
        Me.BtnSendVerification.TabIndex = 52
        Me.BtnSendVerification.Text = "Send"
        Me.BtnSendVerification.UseVisualStyleBackColor = True
        '
        'TxtVerificationCode
        '
        Me.TxtVerificationCode.Location = New System.Drawing.Point(151, 41)
        Me.TxtVerificationCode.Name = "TxtVerificationCode"
        Me.TxtVerificationCode.Size = New System.Drawing.Size(143, 20)
        Me.TxtVerificationCode.TabIndex = 51
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(16, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(129, 19)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Verification Code"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnCloseSendVer
        '
        Me.BtnCloseSendVer.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCloseSendVer.Location = New System.Drawing.Point(167, 81)
        Me.BtnCloseSendVer.Name = "BtnCloseSendVer"
        Me.BtnCloseSendVer.Size = New System.Drawing.Size(108, 28)
        Me.BtnCloseSendVer.TabIndex = 52
        Me.BtnCloseSendVer.Text = "Close"
        Me.BtnCloseSendVer.UseVisualStyleBackColor = True
        '
        'BtnSendVerTo
        '
        Me.BtnSendVerTo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSendVerTo.Location = New System.Drawing.Point(38, 81)
        Me.BtnSendVerTo.Name = "BtnSendVerTo"
        Me.BtnSendVerTo.Size = New System.Drawing.Size(108, 28)
        Me.BtnSendVerTo.TabIndex = 51
        Me.BtnSendVerTo.Text = "Send"
        Me.BtnSendVerTo.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(82, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(193, 19)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Send Verification Code To"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbVerifyNumbers
        '
        Me.CmbVerifyNumbers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbVerifyNumbers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmbVerifyNumbers.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbVerifyNumbers.FormattingEnabled = True
        Me.CmbVerifyNumbers.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.CmbVerifyNumbers.Location = New System.Drawing.Point(86, 33)
        Me.CmbVerifyNumbers.Name = "CmbVerifyNumbers"
        Me.CmbVerifyNumbers.Size = New System.Drawing.Size(189, 27)
        Me.CmbVerifyNumbers.TabIndex = 1
        '
        'FrmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 172)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log in"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TxtUserName As TextBox
    Friend WithEvents BtnLogin As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents CmbVerifyNumbers As ComboBox
    Friend WithEvents BtnCloseSendVer As Button
    Friend WithEvents BtnSendVerTo As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents TxtVerificationCode As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents BtnCloseVerification As Button
    Friend WithEvents BtnSendVerification As Button
End Class
