<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DalroDor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LED0 = New System.Windows.Forms.PictureBox()
        Me.LED1 = New System.Windows.Forms.PictureBox()
        Me.LED2 = New System.Windows.Forms.PictureBox()
        Me.LED3 = New System.Windows.Forms.PictureBox()
        Me.LED4 = New System.Windows.Forms.PictureBox()
        Me.LED5 = New System.Windows.Forms.PictureBox()
        Me.LED6 = New System.Windows.Forms.PictureBox()
        Me.LED7 = New System.Windows.Forms.PictureBox()
        Me.ReadUSB = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SetBits = New System.Windows.Forms.CheckedListBox()
        Me.SetUSB = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DeviceList = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ReadInputs = New System.Windows.Forms.RadioButton()
        Me.RelayStatus = New System.Windows.Forms.RadioButton()
        CType(Me.LED0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LED1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LED2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LED3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LED4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LED5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LED6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LED7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'LED0
        '
        Me.LED0.BackColor = System.Drawing.Color.DarkGreen
        Me.LED0.Location = New System.Drawing.Point(6, 19)
        Me.LED0.Name = "LED0"
        Me.LED0.Size = New System.Drawing.Size(12, 14)
        Me.LED0.TabIndex = 0
        Me.LED0.TabStop = False
        '
        'LED1
        '
        Me.LED1.BackColor = System.Drawing.Color.DarkGreen
        Me.LED1.Location = New System.Drawing.Point(6, 39)
        Me.LED1.Name = "LED1"
        Me.LED1.Size = New System.Drawing.Size(12, 14)
        Me.LED1.TabIndex = 1
        Me.LED1.TabStop = False
        '
        'LED2
        '
        Me.LED2.BackColor = System.Drawing.Color.DarkGreen
        Me.LED2.Location = New System.Drawing.Point(6, 59)
        Me.LED2.Name = "LED2"
        Me.LED2.Size = New System.Drawing.Size(12, 14)
        Me.LED2.TabIndex = 2
        Me.LED2.TabStop = False
        '
        'LED3
        '
        Me.LED3.BackColor = System.Drawing.Color.DarkGreen
        Me.LED3.Location = New System.Drawing.Point(6, 79)
        Me.LED3.Name = "LED3"
        Me.LED3.Size = New System.Drawing.Size(12, 14)
        Me.LED3.TabIndex = 3
        Me.LED3.TabStop = False
        '
        'LED4
        '
        Me.LED4.BackColor = System.Drawing.Color.DarkGreen
        Me.LED4.Location = New System.Drawing.Point(6, 99)
        Me.LED4.Name = "LED4"
        Me.LED4.Size = New System.Drawing.Size(12, 14)
        Me.LED4.TabIndex = 4
        Me.LED4.TabStop = False
        '
        'LED5
        '
        Me.LED5.BackColor = System.Drawing.Color.DarkGreen
        Me.LED5.Location = New System.Drawing.Point(6, 119)
        Me.LED5.Name = "LED5"
        Me.LED5.Size = New System.Drawing.Size(12, 14)
        Me.LED5.TabIndex = 5
        Me.LED5.TabStop = False
        '
        'LED6
        '
        Me.LED6.BackColor = System.Drawing.Color.DarkGreen
        Me.LED6.Location = New System.Drawing.Point(6, 139)
        Me.LED6.Name = "LED6"
        Me.LED6.Size = New System.Drawing.Size(12, 14)
        Me.LED6.TabIndex = 6
        Me.LED6.TabStop = False
        '
        'LED7
        '
        Me.LED7.BackColor = System.Drawing.Color.DarkGreen
        Me.LED7.Location = New System.Drawing.Point(6, 159)
        Me.LED7.Name = "LED7"
        Me.LED7.Size = New System.Drawing.Size(12, 14)
        Me.LED7.TabIndex = 7
        Me.LED7.TabStop = False
        '
        'ReadUSB
        '
        Me.ReadUSB.Location = New System.Drawing.Point(97, 180)
        Me.ReadUSB.Name = "ReadUSB"
        Me.ReadUSB.Size = New System.Drawing.Size(51, 34)
        Me.ReadUSB.TabIndex = 8
        Me.ReadUSB.Text = "Read"
        Me.ReadUSB.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SetBits)
        Me.GroupBox1.Controls.Add(Me.SetUSB)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 72)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(134, 220)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Digital Outputs / Relays"
        '
        'SetBits
        '
        Me.SetBits.BackColor = System.Drawing.SystemColors.Control
        Me.SetBits.CheckOnClick = True
        Me.SetBits.FormattingEnabled = True
        Me.SetBits.Items.AddRange(New Object() {"Relay / Output 1", "Relay / Output 2", "Relay / Output 3", "Relay / Output 4", "Relay / Output 5", "Relay / Output 6", "Relay / Output 7", "Relay / Output 8"})
        Me.SetBits.Location = New System.Drawing.Point(6, 19)
        Me.SetBits.Name = "SetBits"
        Me.SetBits.Size = New System.Drawing.Size(120, 124)
        Me.SetBits.TabIndex = 11
        '
        'SetUSB
        '
        Me.SetUSB.Location = New System.Drawing.Point(21, 185)
        Me.SetUSB.Name = "SetUSB"
        Me.SetUSB.Size = New System.Drawing.Size(75, 23)
        Me.SetUSB.TabIndex = 17
        Me.SetUSB.Text = "Set"
        Me.SetUSB.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RelayStatus)
        Me.GroupBox2.Controls.Add(Me.ReadInputs)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.LED0)
        Me.GroupBox2.Controls.Add(Me.LED1)
        Me.GroupBox2.Controls.Add(Me.ReadUSB)
        Me.GroupBox2.Controls.Add(Me.LED2)
        Me.GroupBox2.Controls.Add(Me.LED7)
        Me.GroupBox2.Controls.Add(Me.LED3)
        Me.GroupBox2.Controls.Add(Me.LED6)
        Me.GroupBox2.Controls.Add(Me.LED4)
        Me.GroupBox2.Controls.Add(Me.LED5)
        Me.GroupBox2.Location = New System.Drawing.Point(155, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(148, 220)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Digital Inputs"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 159)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Digital Input 8"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 139)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Digital Input 7"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 119)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Digital Input 6"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 99)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Digital Input 5"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Digital Input 4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Digital Input 3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Digital Input 2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Digital Input 1"
        '
        'DeviceList
        '
        Me.DeviceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DeviceList.FormattingEnabled = True
        Me.DeviceList.Location = New System.Drawing.Point(11, 19)
        Me.DeviceList.Name = "DeviceList"
        Me.DeviceList.Size = New System.Drawing.Size(273, 21)
        Me.DeviceList.TabIndex = 12
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DeviceList)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 13)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(291, 53)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Device"
        '
        'ReadInputs
        '
        Me.ReadInputs.AutoSize = True
        Me.ReadInputs.Checked = True
        Me.ReadInputs.Location = New System.Drawing.Point(6, 180)
        Me.ReadInputs.Name = "ReadInputs"
        Me.ReadInputs.Size = New System.Drawing.Size(83, 17)
        Me.ReadInputs.TabIndex = 17
        Me.ReadInputs.TabStop = True
        Me.ReadInputs.Text = "Read Inputs"
        Me.ReadInputs.UseVisualStyleBackColor = True
        '
        'RelayStatus
        '
        Me.RelayStatus.AutoSize = True
        Me.RelayStatus.Location = New System.Drawing.Point(6, 197)
        Me.RelayStatus.Name = "RelayStatus"
        Me.RelayStatus.Size = New System.Drawing.Size(85, 17)
        Me.RelayStatus.TabIndex = 18
        Me.RelayStatus.Text = "Relay Status"
        Me.RelayStatus.UseVisualStyleBackColor = True
        '
        'DalroDor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 305)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "DalroDor"
        Me.Text = "DalroDor"
        CType(Me.LED0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LED1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LED2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LED3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LED4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LED5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LED6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LED7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LED0 As System.Windows.Forms.PictureBox
    Friend WithEvents LED1 As System.Windows.Forms.PictureBox
    Friend WithEvents LED2 As System.Windows.Forms.PictureBox
    Friend WithEvents LED3 As System.Windows.Forms.PictureBox
    Friend WithEvents LED4 As System.Windows.Forms.PictureBox
    Friend WithEvents LED5 As System.Windows.Forms.PictureBox
    Friend WithEvents LED6 As System.Windows.Forms.PictureBox
    Friend WithEvents LED7 As System.Windows.Forms.PictureBox
    Friend WithEvents ReadUSB As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SetUSB As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DeviceList As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents SetBits As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ReadInputs As System.Windows.Forms.RadioButton
    Friend WithEvents RelayStatus As System.Windows.Forms.RadioButton

End Class
