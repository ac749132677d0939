Partial Class UtilDatabaseControl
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
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnLoadUtil As System.Windows.Forms.Button
    Friend WithEvents txtUtilPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ValidationPanel As System.Windows.Forms.Panel
    Friend WithEvents lblValidation As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblValidationSummary As System.Windows.Forms.Label
    Friend WithEvents lblUtilPath As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UtilDatabaseControl))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ValidationPanel = New System.Windows.Forms.Panel()
        Me.lblUtilPath = New System.Windows.Forms.Label()
        Me.lblValidation = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblValidationSummary = New System.Windows.Forms.Label()
        Me.btnLoadUtil = New System.Windows.Forms.Button()
        Me.txtUtilPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.ValidationPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(10, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(246, 20)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Util Database Connection"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ValidationPanel)
        Me.Panel1.Controls.Add(Me.lblValidationSummary)
        Me.Panel1.Controls.Add(Me.btnLoadUtil)
        Me.Panel1.Controls.Add(Me.txtUtilPath)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(10, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(558, 246)
        Me.Panel1.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label2.Location = New System.Drawing.Point(136, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(368, 16)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Example: \\ServerName\m2mdatapath\util\util.dbc "
        '
        'ValidationPanel
        '
        Me.ValidationPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ValidationPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ValidationPanel.Controls.Add(Me.lblUtilPath)
        Me.ValidationPanel.Controls.Add(Me.lblValidation)
        Me.ValidationPanel.Controls.Add(Me.ProgressBar1)
        Me.ValidationPanel.Location = New System.Drawing.Point(96, 64)
        Me.ValidationPanel.Name = "ValidationPanel"
        Me.ValidationPanel.Size = New System.Drawing.Size(376, 112)
        Me.ValidationPanel.TabIndex = 45
        Me.ValidationPanel.Visible = False
        '
        'lblUtilPath
        '
        Me.lblUtilPath.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUtilPath.ForeColor = System.Drawing.Color.DarkRed
        Me.lblUtilPath.Location = New System.Drawing.Point(40, 80)
        Me.lblUtilPath.Name = "lblUtilPath"
        Me.lblUtilPath.Size = New System.Drawing.Size(288, 16)
        Me.lblUtilPath.TabIndex = 29
        Me.lblUtilPath.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblValidation
        '
        Me.lblValidation.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidation.ForeColor = System.Drawing.Color.Black
        Me.lblValidation.Location = New System.Drawing.Point(44, 16)
        Me.lblValidation.Name = "lblValidation"
        Me.lblValidation.Size = New System.Drawing.Size(292, 24)
        Me.lblValidation.TabIndex = 27
        Me.lblValidation.Text = "Validating... Please wait."
        Me.lblValidation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(40, 48)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(296, 23)
        Me.ProgressBar1.TabIndex = 28
        '
        'lblValidationSummary
        '
        Me.lblValidationSummary.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidationSummary.ForeColor = System.Drawing.Color.Yellow
        Me.lblValidationSummary.Location = New System.Drawing.Point(8, 64)
        Me.lblValidationSummary.Name = "lblValidationSummary"
        Me.lblValidationSummary.Size = New System.Drawing.Size(544, 80)
        Me.lblValidationSummary.TabIndex = 46
        Me.lblValidationSummary.Visible = False
        '
        'btnLoadUtil
        '
        Me.btnLoadUtil.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadUtil.Image = CType(resources.GetObject("btnLoadUtil.Image"), System.Drawing.Image)
        Me.btnLoadUtil.Location = New System.Drawing.Point(520, 16)
        Me.btnLoadUtil.Name = "btnLoadUtil"
        Me.btnLoadUtil.Size = New System.Drawing.Size(32, 23)
        Me.btnLoadUtil.TabIndex = 1
        Me.btnLoadUtil.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'txtUtilPath
        '
        Me.txtUtilPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUtilPath.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUtilPath.Location = New System.Drawing.Point(136, 14)
        Me.txtUtilPath.Name = "txtUtilPath"
        Me.txtUtilPath.Size = New System.Drawing.Size(376, 22)
        Me.txtUtilPath.TabIndex = 0
        Me.txtUtilPath.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Util Database Path:"
        '
        'UtilDatabaseControl
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Name = "UtilDatabaseControl"
        Me.Size = New System.Drawing.Size(580, 310)
        Me.Panel1.ResumeLayout(False)
        Me.ValidationPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
