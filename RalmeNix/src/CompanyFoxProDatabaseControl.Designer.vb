<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompanyFoxProDatabaseControl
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
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblValidationSummary As System.Windows.Forms.Label
    Friend WithEvents btnLoadUtil As System.Windows.Forms.Button
    Friend WithEvents txtUtilPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CompanyFoxProDatabaseControl))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblValidationSummary = New System.Windows.Forms.Label()
        Me.btnLoadUtil = New System.Windows.Forms.Button()
        Me.txtUtilPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblCompany)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lblValidationSummary)
        Me.Panel1.Controls.Add(Me.btnLoadUtil)
        Me.Panel1.Controls.Add(Me.txtUtilPath)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(584, 312)
        Me.Panel1.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(10, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(272, 20)
        Me.Label3.TabIndex = 47
        Me.Label3.Text = "FoxPro Database Connection"
        '
        'lblValidationSummary
        '
        Me.lblValidationSummary.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidationSummary.ForeColor = System.Drawing.Color.Yellow
        Me.lblValidationSummary.Location = New System.Drawing.Point(16, 144)
        Me.lblValidationSummary.Name = "lblValidationSummary"
        Me.lblValidationSummary.Size = New System.Drawing.Size(552, 64)
        Me.lblValidationSummary.TabIndex = 46
        '
        'btnLoadUtil
        '
        Me.btnLoadUtil.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadUtil.Image = CType(resources.GetObject("btnLoadUtil.Image"), System.Drawing.Image)
        Me.btnLoadUtil.Location = New System.Drawing.Point(536, 88)
        Me.btnLoadUtil.Name = "btnLoadUtil"
        Me.btnLoadUtil.Size = New System.Drawing.Size(32, 23)
        Me.btnLoadUtil.TabIndex = 2
        Me.btnLoadUtil.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'txtUtilPath
        '
        Me.txtUtilPath.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUtilPath.Location = New System.Drawing.Point(152, 88)
        Me.txtUtilPath.Name = "txtUtilPath"
        Me.txtUtilPath.Size = New System.Drawing.Size(370, 22)
        Me.txtUtilPath.TabIndex = 1
        Me.txtUtilPath.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label1.Location = New System.Drawing.Point(8, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 24)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "FoxPro Database Path:"
        '
        'lblCompany
        '
        Me.lblCompany.BackColor = System.Drawing.Color.Transparent
        Me.lblCompany.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.ForeColor = System.Drawing.Color.White
        Me.lblCompany.Location = New System.Drawing.Point(10, 50)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(558, 24)
        Me.lblCompany.TabIndex = 63
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label2.Location = New System.Drawing.Point(152, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(384, 16)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "Example UNC Path: \\Servername\PELNOTOR\version\company\m2mdata.dbc"
        '
        'CompanyFoxProDatabaseControl
        '
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CompanyFoxProDatabaseControl"
        Me.Size = New System.Drawing.Size(584, 312)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
