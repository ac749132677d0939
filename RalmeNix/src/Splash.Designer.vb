Partial Class Splash
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnTestConnection As System.Windows.Forms.Button
    Friend WithEvents lblTestPELNOTORGateway As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Splash))
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnTestConnection = New System.Windows.Forms.Button()
        Me.lblTestPELNOTORGateway = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblWelcome
        '
        Me.lblWelcome.BackColor = System.Drawing.Color.Transparent
        Me.lblWelcome.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcome.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblWelcome.Location = New System.Drawing.Point(11, 20)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(558, 24)
        Me.lblWelcome.TabIndex = 0
        Me.lblWelcome.Text = "Welcome to the PELNOTORGateway Configuration Wizard."
        Me.lblWelcome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblMessage.Location = New System.Drawing.Point(6, 56)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(568, 48)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "This wizard will guide you through the steps in setting up your PELNOTORGateway server" & _
            "."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnTestConnection
        '
        Me.btnTestConnection.BackColor = System.Drawing.Color.White
        Me.btnTestConnection.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTestConnection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnTestConnection.Image = CType(resources.GetObject("btnTestConnection.Image"), System.Drawing.Image)
        Me.btnTestConnection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTestConnection.Location = New System.Drawing.Point(183, 133)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(214, 44)
        Me.btnTestConnection.TabIndex = 19
        Me.btnTestConnection.Text = "Test PELNOTORGateway"
        Me.btnTestConnection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTestPELNOTORGateway
        '
        Me.lblTestPELNOTORGateway.BackColor = System.Drawing.Color.Transparent
        Me.lblTestPELNOTORGateway.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestPELNOTORGateway.ForeColor = System.Drawing.Color.Yellow
        Me.lblTestPELNOTORGateway.Location = New System.Drawing.Point(142, 192)
        Me.lblTestPELNOTORGateway.Name = "lblTestPELNOTORGateway"
        Me.lblTestPELNOTORGateway.Size = New System.Drawing.Size(296, 32)
        Me.lblTestPELNOTORGateway.TabIndex = 20
        Me.lblTestPELNOTORGateway.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Splash
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.lblTestPELNOTORGateway)
        Me.Controls.Add(Me.btnTestConnection)
        Me.Controls.Add(Me.lblWelcome)
        Me.Controls.Add(Me.lblMessage)
        Me.Name = "Splash"
        Me.Size = New System.Drawing.Size(580, 310)
        Me.ResumeLayout(False)

    End Sub

End Class
