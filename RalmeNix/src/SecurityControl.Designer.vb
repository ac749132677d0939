<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SecurityControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtSecurityDomain As System.Windows.Forms.TextBox
    Friend WithEvents txtSecurityPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtSecurityUserName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblValidationSummary As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SecurityControl))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblValidationSummary = New System.Windows.Forms.Label
        Me.txtSecurityDomain = New System.Windows.Forms.TextBox
        Me.txtSecurityPassword = New System.Windows.Forms.TextBox
        Me.txtSecurityUserName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblValidationSummary)
        Me.Panel1.Controls.Add(Me.txtSecurityDomain)
        Me.Panel1.Controls.Add(Me.txtSecurityPassword)
        Me.Panel1.Controls.Add(Me.txtSecurityUserName)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(10, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 232)
        Me.Panel1.TabIndex = 11
        '
        'lblValidationSummary
        '
        Me.lblValidationSummary.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidationSummary.ForeColor = System.Drawing.Color.Yellow
        Me.lblValidationSummary.Location = New System.Drawing.Point(8, 128)
        Me.lblValidationSummary.Name = "lblValidationSummary"
        Me.lblValidationSummary.Size = New System.Drawing.Size(536, 72)
        Me.lblValidationSummary.TabIndex = 44
        '
        'txtSecurityDomain
        '
        Me.txtSecurityDomain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSecurityDomain.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSecurityDomain.Location = New System.Drawing.Point(152, 12)
        Me.txtSecurityDomain.Name = "txtSecurityDomain"
        Me.txtSecurityDomain.Size = New System.Drawing.Size(200, 22)
        Me.txtSecurityDomain.TabIndex = 0
        Me.txtSecurityDomain.Text = ""
        '
        'txtSecurityPassword
        '
        Me.txtSecurityPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSecurityPassword.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSecurityPassword.Location = New System.Drawing.Point(152, 76)
        Me.txtSecurityPassword.Name = "txtSecurityPassword"
        Me.txtSecurityPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSecurityPassword.Size = New System.Drawing.Size(136, 22)
        Me.txtSecurityPassword.TabIndex = 2
        Me.txtSecurityPassword.Text = ""
        '
        'txtSecurityUserName
        '
        Me.txtSecurityUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSecurityUserName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSecurityUserName.Location = New System.Drawing.Point(152, 44)
        Me.txtSecurityUserName.Name = "txtSecurityUserName"
        Me.txtSecurityUserName.Size = New System.Drawing.Size(136, 22)
        Me.txtSecurityUserName.TabIndex = 1
        Me.txtSecurityUserName.Text = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 16)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Domain or Workgroup:"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label6.Location = New System.Drawing.Point(76, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Password:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label5.Location = New System.Drawing.Point(74, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Username:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(10, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(326, 24)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Security : Anonymous User Account"
        '
        'SecurityControl
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label4)
        Me.Name = "SecurityControl"
        Me.Size = New System.Drawing.Size(580, 310)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
