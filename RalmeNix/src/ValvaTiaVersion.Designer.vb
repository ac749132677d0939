Partial Class ValvaTiaVersion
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn3 As System.Windows.Forms.RadioButton
    Friend WithEvents btn4 As System.Windows.Forms.RadioButton
    Friend WithEvents btn5 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn55 As System.Windows.Forms.RadioButton
    Friend WithEvents btn75 As System.Windows.Forms.RadioButton
    Friend WithEvents btn7 As System.Windows.Forms.RadioButton
    Friend WithEvents btn751 As System.Windows.Forms.RadioButton
    Friend WithEvents btn6 As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ValvaTiaVersion))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btn75 = New System.Windows.Forms.RadioButton()
        Me.btn7 = New System.Windows.Forms.RadioButton()
        Me.btn6 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn5 = New System.Windows.Forms.RadioButton()
        Me.btn4 = New System.Windows.Forms.RadioButton()
        Me.btn3 = New System.Windows.Forms.RadioButton()
        Me.btn55 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn751 = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btn751)
        Me.Panel1.Controls.Add(Me.btn75)
        Me.Panel1.Controls.Add(Me.btn7)
        Me.Panel1.Controls.Add(Me.btn6)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btn5)
        Me.Panel1.Controls.Add(Me.btn4)
        Me.Panel1.Controls.Add(Me.btn3)
        Me.Panel1.Controls.Add(Me.btn55)
        Me.Panel1.Location = New System.Drawing.Point(10, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(552, 242)
        Me.Panel1.TabIndex = 24
        '
        'btn75
        '
        Me.btn75.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn75.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btn75.Location = New System.Drawing.Point(16, 66)
        Me.btn75.Name = "btn75"
        Me.btn75.Size = New System.Drawing.Size(160, 24)
        Me.btn75.TabIndex = 23
        Me.btn75.Text = "7.50"
        '
        'btn7
        '
        Me.btn7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn7.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btn7.Location = New System.Drawing.Point(16, 90)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(160, 24)
        Me.btn7.TabIndex = 22
        Me.btn7.Text = "7.0x"
        '
        'btn6
        '
        Me.btn6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btn6.Location = New System.Drawing.Point(16, 111)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(160, 28)
        Me.btn6.TabIndex = 2
        Me.btn6.Text = "6.00"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(472, 24)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Please select your ValvaTia version."
        '
        'btn5
        '
        Me.btn5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btn5.Location = New System.Drawing.Point(16, 160)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(160, 28)
        Me.btn5.TabIndex = 4
        Me.btn5.Text = "5.00 - 5.02"
        '
        'btn4
        '
        Me.btn4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btn4.Location = New System.Drawing.Point(16, 185)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(160, 28)
        Me.btn4.TabIndex = 5
        Me.btn4.Text = "4.01"
        '
        'btn3
        '
        Me.btn3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btn3.Location = New System.Drawing.Point(16, 209)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(168, 28)
        Me.btn3.TabIndex = 6
        Me.btn3.Text = "3.20 - 3.60"
        '
        'btn55
        '
        Me.btn55.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn55.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btn55.Location = New System.Drawing.Point(16, 135)
        Me.btn55.Name = "btn55"
        Me.btn55.Size = New System.Drawing.Size(160, 28)
        Me.btn55.TabIndex = 3
        Me.btn55.Text = "5.60 - 5.51"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(10, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(328, 28)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "ValvaTia Version"
        '
        'btn751
        '
        Me.btn751.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btn751.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btn751.Location = New System.Drawing.Point(16, 39)
        Me.btn751.Name = "btn751"
        Me.btn751.Size = New System.Drawing.Size(160, 24)
        Me.btn751.TabIndex = 24
        Me.btn751.Text = "7.51"
        Me.btn751.UseVisualStyleBackColor = False
        '
        'ValvaTiaVersion
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Name = "ValvaTiaVersion"
        Me.Size = New System.Drawing.Size(580, 310)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
