Partial Class CompanyDataDatabasesControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents ValidationPanel As System.Windows.Forms.Panel
    Friend WithEvents lblValidation As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblValidationSummary As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CompanyDataDatabasesControl))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ValidationPanel = New System.Windows.Forms.Panel()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lblValidation = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.lblValidationSummary = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.ValidationPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(10, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(288, 28)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Company Databases"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.ValidationPanel)
        Me.Panel1.Controls.Add(Me.CheckedListBox1)
        Me.Panel1.Controls.Add(Me.lblValidationSummary)
        Me.Panel1.Location = New System.Drawing.Point(10, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(558, 254)
        Me.Panel1.TabIndex = 23
        '
        'ValidationPanel
        '
        Me.ValidationPanel.BackColor = System.Drawing.Color.Gainsboro
        Me.ValidationPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ValidationPanel.Controls.Add(Me.lblCompany)
        Me.ValidationPanel.Controls.Add(Me.lblValidation)
        Me.ValidationPanel.Controls.Add(Me.ProgressBar1)
        Me.ValidationPanel.Location = New System.Drawing.Point(96, 64)
        Me.ValidationPanel.Name = "ValidationPanel"
        Me.ValidationPanel.Size = New System.Drawing.Size(376, 112)
        Me.ValidationPanel.TabIndex = 27
        Me.ValidationPanel.Visible = False
        '
        'lblCompany
        '
        Me.lblCompany.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.ForeColor = System.Drawing.Color.DarkRed
        Me.lblCompany.Location = New System.Drawing.Point(40, 80)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(288, 16)
        Me.lblCompany.TabIndex = 29
        Me.lblCompany.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblValidation
        '
        Me.lblValidation.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidation.Location = New System.Drawing.Point(8, 16)
        Me.lblValidation.Name = "lblValidation"
        Me.lblValidation.Size = New System.Drawing.Size(360, 24)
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
        'CheckedListBox1
        '
        Me.CheckedListBox1.BackColor = System.Drawing.Color.Ivory
        Me.CheckedListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckedListBox1.Location = New System.Drawing.Point(18, 14)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(525, 223)
        Me.CheckedListBox1.TabIndex = 24
        '
        'lblValidationSummary
        '
        Me.lblValidationSummary.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblValidationSummary.ForeColor = System.Drawing.Color.Red
        Me.lblValidationSummary.Location = New System.Drawing.Point(16, 208)
        Me.lblValidationSummary.Name = "lblValidationSummary"
        Me.lblValidationSummary.Size = New System.Drawing.Size(536, 32)
        Me.lblValidationSummary.TabIndex = 28
        '
        'CompanyDataDatabasesControl
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label4)
        Me.Name = "CompanyDataDatabasesControl"
        Me.Size = New System.Drawing.Size(580, 310)
        Me.Panel1.ResumeLayout(False)
        Me.ValidationPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
