<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Status = New System.Windows.Forms.TabPage()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ConsoleBox = New System.Windows.Forms.ListBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SafeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivationRequestToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActivationNuvotonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateFirwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewMotherBoardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditTheMotherboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestKeyboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectMotherBoardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IthernetDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.POSTCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MFRC522ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LangToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.РусскийToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.العربيةToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.РortuguêsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.فارسیToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewDatabaseBetaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeviceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me._components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button60 = New System.Windows.Forms.Button()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.Button64 = New System.Windows.Forms.Button()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.Button69 = New System.Windows.Forms.Button()
        Me.Button70 = New System.Windows.Forms.Button()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.Button72 = New System.Windows.Forms.Button()
        Me.Button73 = New System.Windows.Forms.Button()
        Me.Button74 = New System.Windows.Forms.Button()
        Me.Button75 = New System.Windows.Forms.Button()
        Me.Button76 = New System.Windows.Forms.Button()
        Me.Button77 = New System.Windows.Forms.Button()
        Me.Button78 = New System.Windows.Forms.Button()
        Me.Button79 = New System.Windows.Forms.Button()
        Me.Button80 = New System.Windows.Forms.Button()
        Me.Button81 = New System.Windows.Forms.Button()
        Me.Button82 = New System.Windows.Forms.Button()
        Me.Button83 = New System.Windows.Forms.Button()
        Me.Button84 = New System.Windows.Forms.Button()
        Me.Button85 = New System.Windows.Forms.Button()
        Me.Button86 = New System.Windows.Forms.Button()
        Me.Button87 = New System.Windows.Forms.Button()
        Me.Button88 = New System.Windows.Forms.Button()
        Me.RequestRestoreSerialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1.SuspendLayout()
        Me.Status.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Status)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(1, 27)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(608, 275)
        Me.TabControl1.TabIndex = 0
        '
        'Status
        '
        Me.Status.Controls.Add(Me.RadioButton15)
        Me.Status.Controls.Add(Me.RadioButton14)
        Me.Status.Controls.Add(Me.Button52)
        Me.Status.Controls.Add(Me.Button38)
        Me.Status.Controls.Add(Me.GroupBox3)
        Me.Status.Controls.Add(Me.RadioButton12)
        Me.Status.Controls.Add(Me.RadioButton11)
        Me.Status.Controls.Add(Me.Button1)
        Me.Status.Controls.Add(Me.GroupBox1)
        Me.Status.Controls.Add(Me.ConsoleBox)
        Me.Status.Controls.Add(Me.Button11)
        Me.Status.Controls.Add(Me.RadioButton3)
        Me.Status.Controls.Add(Me.Button8)
        Me.Status.Controls.Add(Me.RadioButton2)
        Me.Status.Controls.Add(Me.Button9)
        Me.Status.Controls.Add(Me.RadioButton1)
        Me.Status.Controls.Add(Me.Button10)
        Me.Status.Controls.Add(Me.Button13)
        Me.Status.Controls.Add(Me.Button12)
        Me.Status.Controls.Add(Me.ComboBox1)
        Me.Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Status.Location = New System.Drawing.Point(4, 22)
        Me.Status.Name = "Status"
        Me.Status.Padding = New System.Windows.Forms.Padding(3)
        Me.Status.Size = New System.Drawing.Size(600, 249)
        Me.Status.TabIndex = 0
        Me.Status.Text = "Compatibility"
        Me.Status.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton15.Location = New System.Drawing.Point(502, 101)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(99, 17)
        Me.RadioButton15.TabIndex = 80
        Me.RadioButton15.Text = "WS310 MIT"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton14.Location = New System.Drawing.Point(502, 78)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(99, 17)
        Me.RadioButton14.TabIndex = 79
        Me.RadioButton14.Text = "WS310 stm"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button52.Location = New System.Drawing.Point(314, 200)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(90, 22)
        Me.Button52.TabIndex = 77
        Me.Button52.Text = "Start TSK (th)"
        Me.Button52.UseVisualStyleBackColor = True
        Me.Button52.Visible = False
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(403, 222)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(83, 21)
        Me.Button38.TabIndex = 73
        Me.Button38.Text = "Xiaomi data"
        Me.Button38.UseVisualStyleBackColor = True
        Me.Button38.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox3)
        Me.GroupBox3.Controls.Add(Me.CheckBox5)
        Me.GroupBox3.Controls.Add(Me.CheckBox6)
        Me.GroupBox3.Location = New System.Drawing.Point(521, 132)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(73, 84)
        Me.GroupBox3.TabIndex = 72
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Keys"
        Me.GroupBox3.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(6, 64)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(44, 17)
        Me.CheckBox3.TabIndex = 75
        Me.CheckBox3.Text = "001"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Checked = True
        Me.CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox5.Location = New System.Drawing.Point(6, 41)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(49, 17)
        Me.CheckBox5.TabIndex = 74
        Me.CheckBox5.Text = "4ACH"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(6, 18)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(48, 17)
        Me.CheckBox6.TabIndex = 73
        Me.CheckBox6.Text = "D4FH"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton12.Location = New System.Drawing.Point(502, 56)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(99, 17)
        Me.RadioButton12.TabIndex = 37
        Me.RadioButton12.Text = "WS850 Anton"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton11.Location = New System.Drawing.Point(407, 78)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(86, 17)
        Me.RadioButton11.TabIndex = 36
        Me.RadioButton11.Text = "FT232 (RST)"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(487, 222)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 21)
        Me.Button1.TabIndex = 34
        Me.Button1.Text = "Listen USB"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBox4)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(410, 131)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(107, 85)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mouse & Keyboard"
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(6, 65)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(52, 17)
        Me.CheckBox4.TabIndex = 3
        Me.CheckBox4.Text = "VITA"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(6, 42)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(86, 17)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "Translator"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(6, 19)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(53, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "ALPS"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ConsoleBox
        '
        Me.ConsoleBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConsoleBox.FormattingEnabled = True
        Me.ConsoleBox.HorizontalScrollbar = True
        Me.ConsoleBox.Location = New System.Drawing.Point(0, 0)
        Me.ConsoleBox.Name = "ConsoleBox"
        Me.ConsoleBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ConsoleBox.Size = New System.Drawing.Size(308, 251)
        Me.ConsoleBox.TabIndex = 1
        '
        'Button11
        '
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button11.Location = New System.Drawing.Point(314, 90)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(90, 22)
        Me.Button11.TabIndex = 24
        Me.Button11.Text = "NTCO2"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(407, 56)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(87, 17)
        Me.RadioButton3.TabIndex = 31
        Me.RadioButton3.Text = "FT232 (CTS)"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button8.Location = New System.Drawing.Point(314, 6)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(90, 22)
        Me.Button8.TabIndex = 21
        Me.Button8.Text = "MB shutdown"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(407, 34)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(150, 17)
        Me.RadioButton2.TabIndex = 30
        Me.RadioButton2.Text = "BT (EN128M + CHA)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button9.Location = New System.Drawing.Point(314, 34)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(90, 22)
        Me.Button9.TabIndex = 22
        Me.Button9.Text = "ALPS"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(407, 12)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(147, 17)
        Me.RadioButton1.TabIndex = 29
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "WiFi (AP6210+ PIC16)"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button10.Location = New System.Drawing.Point(314, 62)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(90, 22)
        Me.Button10.TabIndex = 23
        Me.Button10.Text = "Translator"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button13.Location = New System.Drawing.Point(314, 172)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(90, 22)
        Me.Button13.TabIndex = 27
        Me.Button13.Text = "PIC16F 876A"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button12.Location = New System.Drawing.Point(314, 118)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(90, 22)
        Me.Button12.TabIndex = 25
        Me.Button12.Text = "VITA"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"--", "6000", "7000", "8000", "9000", "10000"})
        Me.ComboBox1.Location = New System.Drawing.Point(314, 145)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(90, 21)
        Me.ComboBox1.TabIndex = 26
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.VScrollBar1)
        Me.TabPage1.Controls.Add(Me.RichTextBox1)
        Me.TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(600, 249)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Read Me ! "
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Location = New System.Drawing.Point(558, 0)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(15, 249)
        Me.VScrollBar1.TabIndex = 26
        '
        'RichTextBox1
        '
        Me.RichTextBox1.AutoWordSelection = True
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox1.Size = New System.Drawing.Size(555, 249)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = "       "
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(611, 271)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(87, 21)
        Me.Button40.TabIndex = 76
        Me.Button40.Text = "Button40"
        Me.Button40.UseVisualStyleBackColor = True
        Me.Button40.Visible = False
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(611, 88)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(78, 23)
        Me.Button39.TabIndex = 75
        Me.Button39.Text = "Button39"
        Me.Button39.UseVisualStyleBackColor = True
        Me.Button39.Visible = False
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RadioButton13.Location = New System.Drawing.Point(615, 119)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(61, 17)
        Me.RadioButton13.TabIndex = 74
        Me.RadioButton13.Text = "PIC16"
        Me.RadioButton13.UseVisualStyleBackColor = True
        Me.RadioButton13.Visible = False
        '
        'Button16
        '
        Me.Button16.Enabled = False
        Me.Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button16.Location = New System.Drawing.Point(611, 61)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(80, 21)
        Me.Button16.TabIndex = 35
        Me.Button16.Text = "Test"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton9)
        Me.GroupBox2.Controls.Add(Me.RadioButton10)
        Me.GroupBox2.Controls.Add(Me.RadioButton8)
        Me.GroupBox2.Controls.Add(Me.RadioButton7)
        Me.GroupBox2.Controls.Add(Me.RadioButton6)
        Me.GroupBox2.Controls.Add(Me.RadioButton5)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Location = New System.Drawing.Point(672, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(281, 39)
        Me.GroupBox2.TabIndex = 33
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "channel"
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(241, 16)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(37, 17)
        Me.RadioButton9.TabIndex = 6
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "C7"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(201, 16)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(37, 17)
        Me.RadioButton10.TabIndex = 5
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "C1"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(166, 16)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(37, 17)
        Me.RadioButton8.TabIndex = 4
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "C2"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(86, 16)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(34, 17)
        Me.RadioButton7.TabIndex = 3
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "C9"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(46, 16)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(34, 17)
        Me.RadioButton6.TabIndex = 2
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "C3"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(126, 16)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(31, 17)
        Me.RadioButton5.TabIndex = 1
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "120"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(6, 16)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(34, 17)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "C11"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SetupToolStripMenuItem, Me.DeviceToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(611, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.SafeToolStripMenuItem, Me.ActivationRequestToolStripMenuItem1, Me.ActiToolStripMenuItem, Me.ActivationNuvotonToolStripMenuItem, Me.RequestRestoreSerialToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.OpenToolStripMenuItem.Text = "Open ROM file"
        '
        'SafeToolStripMenuItem
        '
        Me.SafeToolStripMenuItem.Name = "SafeToolStripMenuItem"
        Me.SafeToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.SafeToolStripMenuItem.Text = "Internet Access"
        '
        'ActivationRequestToolStripMenuItem1
        '
        Me.ActivationRequestToolStripMenuItem1.Name = "ActivationRequestToolStripMenuItem1"
        Me.ActivationRequestToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.ActivationRequestToolStripMenuItem1.Text = "New database"
        '
        'ActiToolStripMenuItem
        '
        Me.ActiToolStripMenuItem.Name = "ActiToolStripMenuItem"
        Me.ActiToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ActiToolStripMenuItem.Text = "Activation"
        '
        'ActivationNuvotonToolStripMenuItem
        '
        Me.ActivationNuvotonToolStripMenuItem.Name = "ActivationNuvotonToolStripMenuItem"
        Me.ActivationNuvotonToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ActivationNuvotonToolStripMenuItem.Text = "Activation Nuvoton"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateFirwareToolStripMenuItem, Me.AddNewMotherBoardToolStripMenuItem, Me.EditTheMotherboardToolStripMenuItem, Me.TestKeyboardToolStripMenuItem, Me.SelectMotherBoardToolStripMenuItem, Me.IthernetDatabaseToolStripMenuItem, Me.POSTCodeToolStripMenuItem, Me.MFRC522ToolStripMenuItem, Me.LangToolStripMenuItem, Me.NewDatabaseBetaToolStripMenuItem})
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.SetupToolStripMenuItem.Text = "Setup"
        '
        'UpdateFirwareToolStripMenuItem
        '
        Me.UpdateFirwareToolStripMenuItem.Name = "UpdateFirwareToolStripMenuItem"
        Me.UpdateFirwareToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.UpdateFirwareToolStripMenuItem.Text = "Flash firmware to PIC16"
        '
        'AddNewMotherBoardToolStripMenuItem
        '
        Me.AddNewMotherBoardToolStripMenuItem.Name = "AddNewMotherBoardToolStripMenuItem"
        Me.AddNewMotherBoardToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AddNewMotherBoardToolStripMenuItem.Text = "Add new template"
        '
        'EditTheMotherboardToolStripMenuItem
        '
        Me.EditTheMotherboardToolStripMenuItem.Name = "EditTheMotherboardToolStripMenuItem"
        Me.EditTheMotherboardToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.EditTheMotherboardToolStripMenuItem.Text = "Edit template"
        '
        'TestKeyboardToolStripMenuItem
        '
        Me.TestKeyboardToolStripMenuItem.Name = "TestKeyboardToolStripMenuItem"
        Me.TestKeyboardToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.TestKeyboardToolStripMenuItem.Text = "Test ALPS keyboard"
        '
        'SelectMotherBoardToolStripMenuItem
        '
        Me.SelectMotherBoardToolStripMenuItem.Name = "SelectMotherBoardToolStripMenuItem"
        Me.SelectMotherBoardToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.SelectMotherBoardToolStripMenuItem.Text = "Select template"
        '
        'IthernetDatabaseToolStripMenuItem
        '
        Me.IthernetDatabaseToolStripMenuItem.Name = "IthernetDatabaseToolStripMenuItem"
        Me.IthernetDatabaseToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.IthernetDatabaseToolStripMenuItem.Text = "Ethernet database"
        '
        'POSTCodeToolStripMenuItem
        '
        Me.POSTCodeToolStripMenuItem.Name = "POSTCodeToolStripMenuItem"
        Me.POSTCodeToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.POSTCodeToolStripMenuItem.Text = "NTCO2 (POST code)"
        '
        'MFRC522ToolStripMenuItem
        '
        Me.MFRC522ToolStripMenuItem.Enabled = False
        Me.MFRC522ToolStripMenuItem.Name = "MFRC522ToolStripMenuItem"
        Me.MFRC522ToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.MFRC522ToolStripMenuItem.Text = "MFRC522 Term setting"
        Me.MFRC522ToolStripMenuItem.Visible = False
        '
        'LangToolStripMenuItem
        '
        Me.LangToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.РусскийToolStripMenuItem, Me.PolishToolStripMenuItem, Me.العربيةToolStripMenuItem, Me.РortuguêsToolStripMenuItem, Me.فارسیToolStripMenuItem})
        Me.LangToolStripMenuItem.Name = "LangToolStripMenuItem"
        Me.LangToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.LangToolStripMenuItem.Text = "Language"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'РусскийToolStripMenuItem
        '
        Me.РусскийToolStripMenuItem.Name = "РусскийToolStripMenuItem"
        Me.РусскийToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.РусскийToolStripMenuItem.Text = "Русский"
        '
        'PolishToolStripMenuItem
        '
        Me.PolishToolStripMenuItem.Name = "PolishToolStripMenuItem"
        Me.PolishToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.PolishToolStripMenuItem.Text = "Polish"
        '
        'العربيةToolStripMenuItem
        '
        Me.العربيةToolStripMenuItem.Name = "العربيةToolStripMenuItem"
        Me.العربيةToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.العربيةToolStripMenuItem.Text = "العربية"
        '
        'РortuguêsToolStripMenuItem
        '
        Me.РortuguêsToolStripMenuItem.Name = "РortuguêsToolStripMenuItem"
        Me.РortuguêsToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.РortuguêsToolStripMenuItem.Text = "Português"
        '
        'فارسیToolStripMenuItem
        '
        Me.فارسیToolStripMenuItem.Name = "فارسیToolStripMenuItem"
        Me.فارسیToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.فارسیToolStripMenuItem.Text = "فارسی"
        '
        'NewDatabaseBetaToolStripMenuItem
        '
        Me.NewDatabaseBetaToolStripMenuItem.Name = "NewDatabaseBetaToolStripMenuItem"
        Me.NewDatabaseBetaToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.NewDatabaseBetaToolStripMenuItem.Text = "New database (beta)"
        Me.NewDatabaseBetaToolStripMenuItem.Visible = False
        '
        'DeviceToolStripMenuItem
        '
        Me.DeviceToolStripMenuItem.Enabled = False
        Me.DeviceToolStripMenuItem.Name = "DeviceToolStripMenuItem"
        Me.DeviceToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.DeviceToolStripMenuItem.Text = "Test"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 307)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(611, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.AutoSize = False
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(540, 16)
        Me.ToolStripProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "flash.bin"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Button2.Location = New System.Drawing.Point(688, 59)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 21)
        Me.Button2.TabIndex = 36
        Me.Button2.Text = "Test"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(774, 59)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 21)
        Me.Button3.TabIndex = 37
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(860, 115)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(53, 20)
        Me.Button15.TabIndex = 44
        Me.Button15.Text = "Status"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(891, 275)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(63, 20)
        Me.Button17.TabIndex = 45
        Me.Button17.Text = "Reload"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(700, 275)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(94, 23)
        Me.Button18.TabIndex = 46
        Me.Button18.Text = "TK waithead"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(918, 115)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(58, 21)
        Me.Button19.TabIndex = 47
        Me.Button19.Text = "Info"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(800, 275)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(85, 23)
        Me.Button20.TabIndex = 48
        Me.Button20.Text = "Button20"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(916, 59)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(60, 20)
        Me.Button21.TabIndex = 49
        Me.Button21.Text = "OUT"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(860, 59)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(53, 20)
        Me.Button22.TabIndex = 50
        Me.Button22.Text = "DUTY"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(688, 85)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(80, 23)
        Me.Button4.TabIndex = 51
        Me.Button4.Text = "hi loop"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(774, 85)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(80, 24)
        Me.Button5.TabIndex = 52
        Me.Button5.Text = "reset"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(860, 86)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(53, 23)
        Me.Button6.TabIndex = 53
        Me.Button6.Text = "init"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(918, 86)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(58, 22)
        Me.Button7.TabIndex = 54
        Me.Button7.Text = "calib"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(688, 112)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(80, 20)
        Me.TextBox1.TabIndex = 55
        Me.TextBox1.Text = "152"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(774, 112)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(80, 20)
        Me.TextBox2.TabIndex = 56
        Me.TextBox2.Text = "120"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(688, 138)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(80, 20)
        Me.Button14.TabIndex = 57
        Me.Button14.Text = "ADC in"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(774, 137)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(80, 20)
        Me.Button23.TabIndex = 58
        Me.Button23.Text = "freq"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(774, 158)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(80, 20)
        Me.Button24.TabIndex = 59
        Me.Button24.Text = "reset"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(774, 178)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(80, 20)
        Me.Button25.TabIndex = 60
        Me.Button25.Text = "set"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(774, 198)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(80, 20)
        Me.Button26.TabIndex = 61
        Me.Button26.Text = "seestab"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(774, 238)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(80, 20)
        Me.Button27.TabIndex = 62
        Me.Button27.Text = "Hi noload"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(774, 218)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(80, 20)
        Me.Button28.TabIndex = 63
        Me.Button28.Text = "Smash"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(688, 218)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(80, 20)
        Me.Button29.TabIndex = 68
        Me.Button29.Text = "DUTY"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(688, 238)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(80, 20)
        Me.Button30.TabIndex = 67
        Me.Button30.Text = "reset"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(688, 198)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(80, 20)
        Me.Button31.TabIndex = 66
        Me.Button31.Text = "init"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(688, 178)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(80, 20)
        Me.Button32.TabIndex = 65
        Me.Button32.Text = "period"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(688, 158)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(80, 20)
        Me.Button33.TabIndex = 64
        Me.Button33.Text = "freq"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(881, 149)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(72, 21)
        Me.Button34.TabIndex = 69
        Me.Button34.Text = "PGMRES"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(875, 214)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(63, 25)
        Me.Button35.TabIndex = 70
        Me.Button35.Text = "smash"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(880, 183)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(74, 25)
        Me.Button36.TabIndex = 71
        Me.Button36.Text = "Button36"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(880, 245)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(53, 21)
        Me.Button37.TabIndex = 72
        Me.Button37.Text = "lock"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button53)
        Me.GroupBox4.Controls.Add(Me.Button54)
        Me.GroupBox4.Controls.Add(Me.Button51)
        Me.GroupBox4.Controls.Add(Me.Button50)
        Me.GroupBox4.Controls.Add(Me.Button49)
        Me.GroupBox4.Controls.Add(Me.Button48)
        Me.GroupBox4.Controls.Add(Me.Button47)
        Me.GroupBox4.Controls.Add(Me.Button46)
        Me.GroupBox4.Controls.Add(Me.Button45)
        Me.GroupBox4.Controls.Add(Me.Button44)
        Me.GroupBox4.Controls.Add(Me.Button43)
        Me.GroupBox4.Controls.Add(Me.Button42)
        Me.GroupBox4.Controls.Add(Me.Button41)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 343)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(601, 89)
        Me.GroupBox4.TabIndex = 73
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Commands"
        '
        'Button53
        '
        Me.Button53.Location = New System.Drawing.Point(227, 66)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(75, 23)
        Me.Button53.TabIndex = 77
        Me.Button53.Text = "Button53"
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Button54
        '
        Me.Button54.Location = New System.Drawing.Point(301, 55)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(100, 24)
        Me.Button54.TabIndex = 78
        Me.Button54.Text = "Button54"
        Me.Button54.UseVisualStyleBackColor = True
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(209, 47)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(93, 22)
        Me.Button51.TabIndex = 78
        Me.Button51.Text = "STIKER"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(404, 47)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(93, 22)
        Me.Button50.TabIndex = 77
        Me.Button50.Text = "Tik Tak Bomm"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(110, 47)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(93, 22)
        Me.Button49.TabIndex = 76
        Me.Button49.Text = "USB port"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(11, 47)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(93, 22)
        Me.Button48.TabIndex = 75
        Me.Button48.Text = "FAN"
        Me.Button48.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(503, 47)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(93, 22)
        Me.Button47.TabIndex = 74
        Me.Button47.Text = "material"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(503, 19)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(93, 22)
        Me.Button46.TabIndex = 5
        Me.Button46.Text = "text"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(404, 19)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(93, 22)
        Me.Button45.TabIndex = 4
        Me.Button45.Text = "whistle"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(308, 19)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(93, 22)
        Me.Button44.TabIndex = 3
        Me.Button44.Text = "TV"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(209, 19)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(93, 22)
        Me.Button43.TabIndex = 2
        Me.Button43.Text = "HDMI"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(110, 19)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(93, 22)
        Me.Button42.TabIndex = 1
        Me.Button42.Text = "Camera"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(11, 19)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(93, 22)
        Me.Button41.TabIndex = 0
        Me.Button41.Text = "quiet "
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button55
        '
        Me.Button55.Location = New System.Drawing.Point(637, 319)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(114, 24)
        Me.Button55.TabIndex = 77
        Me.Button55.Text = "Button55"
        Me.Button55.UseVisualStyleBackColor = True
        '
        'Button56
        '
        Me.Button56.Location = New System.Drawing.Point(778, 320)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(75, 23)
        Me.Button56.TabIndex = 78
        Me.Button56.Text = "OBOR"
        Me.Button56.UseVisualStyleBackColor = True
        '
        'Button57
        '
        Me.Button57.Location = New System.Drawing.Point(888, 321)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(110, 22)
        Me.Button57.TabIndex = 79
        Me.Button57.Text = "Squeak terminal"
        Me.Button57.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(646, 363)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 80
        Me.Label1.Text = "Label1"
        '
        'Button58
        '
        Me.Button58.Location = New System.Drawing.Point(843, 364)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(75, 34)
        Me.Button58.TabIndex = 82
        Me.Button58.Text = "WS340 Prog"
        Me.Button58.UseVisualStyleBackColor = True
        '
        'Button59
        '
        Me.Button59.Location = New System.Drawing.Point(647, 394)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(89, 27)
        Me.Button59.TabIndex = 83
        Me.Button59.Text = "WS830 Debug"
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Button60
        '
        Me.Button60.Location = New System.Drawing.Point(762, 394)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(66, 27)
        Me.Button60.TabIndex = 84
        Me.Button60.Text = "WS340 IN"
        Me.Button60.UseVisualStyleBackColor = True
        '
        'Button61
        '
        Me.Button61.Location = New System.Drawing.Point(846, 408)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(72, 23)
        Me.Button61.TabIndex = 85
        Me.Button61.Text = "WS340 HI"
        Me.Button61.UseVisualStyleBackColor = True
        '
        'Button62
        '
        Me.Button62.Location = New System.Drawing.Point(932, 370)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(65, 27)
        Me.Button62.TabIndex = 86
        Me.Button62.Text = "WS340 LO"
        Me.Button62.UseVisualStyleBackColor = True
        '
        'Button63
        '
        Me.Button63.Location = New System.Drawing.Point(609, 455)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(89, 27)
        Me.Button63.TabIndex = 87
        Me.Button63.Text = "GPIO check"
        Me.Button63.UseVisualStyleBackColor = True
        '
        'Button64
        '
        Me.Button64.Location = New System.Drawing.Point(514, 455)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(89, 27)
        Me.Button64.TabIndex = 88
        Me.Button64.Text = "BT signal"
        Me.Button64.UseVisualStyleBackColor = True
        '
        'Button65
        '
        Me.Button65.Location = New System.Drawing.Point(703, 455)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(89, 27)
        Me.Button65.TabIndex = 89
        Me.Button65.Text = "USB out"
        Me.Button65.UseVisualStyleBackColor = True
        '
        'Button66
        '
        Me.Button66.Location = New System.Drawing.Point(609, 427)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(89, 27)
        Me.Button66.TabIndex = 90
        Me.Button66.Text = "PLAY ROM"
        Me.Button66.UseVisualStyleBackColor = True
        '
        'Button67
        '
        Me.Button67.Location = New System.Drawing.Point(703, 427)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(89, 27)
        Me.Button67.TabIndex = 91
        Me.Button67.Text = "USB out"
        Me.Button67.UseVisualStyleBackColor = True
        '
        'Button68
        '
        Me.Button68.Location = New System.Drawing.Point(514, 427)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(89, 27)
        Me.Button68.TabIndex = 92
        Me.Button68.Text = "LED error"
        Me.Button68.UseVisualStyleBackColor = True
        '
        'Button69
        '
        Me.Button69.Location = New System.Drawing.Point(421, 427)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(89, 27)
        Me.Button69.TabIndex = 93
        Me.Button69.Text = "LED CAP"
        Me.Button69.UseVisualStyleBackColor = True
        '
        'Button70
        '
        Me.Button70.Location = New System.Drawing.Point(421, 455)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(89, 27)
        Me.Button70.TabIndex = 94
        Me.Button70.Text = "LED init"
        Me.Button70.UseVisualStyleBackColor = True
        '
        'Button71
        '
        Me.Button71.Location = New System.Drawing.Point(796, 455)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(89, 27)
        Me.Button71.TabIndex = 95
        Me.Button71.Text = "CF Out"
        Me.Button71.UseVisualStyleBackColor = True
        '
        'Button72
        '
        Me.Button72.Location = New System.Drawing.Point(891, 455)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(89, 27)
        Me.Button72.TabIndex = 96
        Me.Button72.Text = "FFF open"
        Me.Button72.UseVisualStyleBackColor = True
        '
        'Button73
        '
        Me.Button73.Location = New System.Drawing.Point(340, 457)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(75, 23)
        Me.Button73.TabIndex = 97
        Me.Button73.Text = "TK Out"
        Me.Button73.UseVisualStyleBackColor = True
        '
        'Button74
        '
        Me.Button74.Location = New System.Drawing.Point(100, 524)
        Me.Button74.Name = "Button74"
        Me.Button74.Size = New System.Drawing.Size(79, 20)
        Me.Button74.TabIndex = 98
        Me.Button74.Text = "Cam1 out"
        Me.Button74.UseVisualStyleBackColor = True
        '
        'Button75
        '
        Me.Button75.Location = New System.Drawing.Point(185, 524)
        Me.Button75.Name = "Button75"
        Me.Button75.Size = New System.Drawing.Size(79, 20)
        Me.Button75.TabIndex = 99
        Me.Button75.Text = "Cam2 out"
        Me.Button75.UseVisualStyleBackColor = True
        '
        'Button76
        '
        Me.Button76.Location = New System.Drawing.Point(924, 408)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(76, 24)
        Me.Button76.TabIndex = 100
        Me.Button76.Text = "Module"
        Me.Button76.UseVisualStyleBackColor = True
        '
        'Button77
        '
        Me.Button77.Location = New System.Drawing.Point(421, 488)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(89, 27)
        Me.Button77.TabIndex = 101
        Me.Button77.Text = "LED init"
        Me.Button77.UseVisualStyleBackColor = True
        '
        'Button78
        '
        Me.Button78.Location = New System.Drawing.Point(270, 524)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(89, 27)
        Me.Button78.TabIndex = 102
        Me.Button78.Text = "Emmisary cam1"
        Me.Button78.UseVisualStyleBackColor = True
        '
        'Button79
        '
        Me.Button79.Location = New System.Drawing.Point(365, 524)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(89, 27)
        Me.Button79.TabIndex = 103
        Me.Button79.Text = "Emmisary cam2"
        Me.Button79.UseVisualStyleBackColor = True
        '
        'Button80
        '
        Me.Button80.Location = New System.Drawing.Point(703, 488)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(89, 27)
        Me.Button80.TabIndex = 104
        Me.Button80.Text = "LED inp mgmt"
        Me.Button80.UseVisualStyleBackColor = True
        '
        'Button81
        '
        Me.Button81.Location = New System.Drawing.Point(796, 488)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(66, 27)
        Me.Button81.TabIndex = 105
        Me.Button81.Text = "FFF in"
        Me.Button81.UseVisualStyleBackColor = True
        '
        'Button82
        '
        Me.Button82.Location = New System.Drawing.Point(873, 488)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(89, 27)
        Me.Button82.TabIndex = 106
        Me.Button82.Text = "Debug test"
        Me.Button82.UseVisualStyleBackColor = True
        '
        'Button83
        '
        Me.Button83.Location = New System.Drawing.Point(513, 524)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(89, 27)
        Me.Button83.TabIndex = 107
        Me.Button83.Text = "LX1000 cam"
        Me.Button83.UseVisualStyleBackColor = True
        '
        'Button84
        '
        Me.Button84.Location = New System.Drawing.Point(611, 524)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(89, 27)
        Me.Button84.TabIndex = 108
        Me.Button84.Text = "Test without PTR"
        Me.Button84.UseVisualStyleBackColor = True
        '
        'Button85
        '
        Me.Button85.Location = New System.Drawing.Point(700, 521)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(89, 27)
        Me.Button85.TabIndex = 109
        Me.Button85.Text = "SHM usage"
        Me.Button85.UseVisualStyleBackColor = True
        '
        'Button86
        '
        Me.Button86.Location = New System.Drawing.Point(5, 521)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(89, 27)
        Me.Button86.TabIndex = 110
        Me.Button86.Text = "droper-check"
        Me.Button86.UseVisualStyleBackColor = True
        '
        'Button87
        '
        Me.Button87.Location = New System.Drawing.Point(5, 488)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(89, 27)
        Me.Button87.TabIndex = 111
        Me.Button87.Text = "emmisar test"
        Me.Button87.UseVisualStyleBackColor = True
        '
        'Button88
        '
        Me.Button88.Location = New System.Drawing.Point(326, 428)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(89, 27)
        Me.Button88.TabIndex = 112
        Me.Button88.Text = "info"
        Me.Button88.UseVisualStyleBackColor = True
        '
        'RequestRestoreSerialToolStripMenuItem
        '
        Me.RequestRestoreSerialToolStripMenuItem.Name = "RequestRestoreSerialToolStripMenuItem"
        Me.RequestRestoreSerialToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.RequestRestoreSerialToolStripMenuItem.Text = "Request restore serial"
        Me.RequestRestoreSerialToolStripMenuItem.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 329)
        Me.Controls.Add(Me.Button88)
        Me.Controls.Add(Me.Button87)
        Me.Controls.Add(Me.Button86)
        Me.Controls.Add(Me.Button85)
        Me.Controls.Add(Me.Button84)
        Me.Controls.Add(Me.Button83)
        Me.Controls.Add(Me.Button82)
        Me.Controls.Add(Me.Button81)
        Me.Controls.Add(Me.Button80)
        Me.Controls.Add(Me.Button79)
        Me.Controls.Add(Me.Button78)
        Me.Controls.Add(Me.Button77)
        Me.Controls.Add(Me.Button76)
        Me.Controls.Add(Me.Button75)
        Me.Controls.Add(Me.Button74)
        Me.Controls.Add(Me.Button73)
        Me.Controls.Add(Me.Button72)
        Me.Controls.Add(Me.Button71)
        Me.Controls.Add(Me.Button70)
        Me.Controls.Add(Me.Button69)
        Me.Controls.Add(Me.Button68)
        Me.Controls.Add(Me.Button67)
        Me.Controls.Add(Me.Button66)
        Me.Controls.Add(Me.Button65)
        Me.Controls.Add(Me.Button64)
        Me.Controls.Add(Me.Button63)
        Me.Controls.Add(Me.Button62)
        Me.Controls.Add(Me.Button61)
        Me.Controls.Add(Me.Button60)
        Me.Controls.Add(Me.Button59)
        Me.Controls.Add(Me.Button58)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button57)
        Me.Controls.Add(Me.Button56)
        Me.Controls.Add(Me.Button55)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Button40)
        Me.Controls.Add(Me.RadioButton13)
        Me.Controls.Add(Me.Button37)
        Me.Controls.Add(Me.Button39)
        Me.Controls.Add(Me.Button36)
        Me.Controls.Add(Me.Button35)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button34)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button29)
        Me.Controls.Add(Me.Button30)
        Me.Controls.Add(Me.Button31)
        Me.Controls.Add(Me.Button32)
        Me.Controls.Add(Me.Button33)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.Button27)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.Text = "Eee"
        Me.TabControl1.ResumeLayout(False)
        Me.Status.ResumeLayout(False)
        Me.Status.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Status As System.Windows.Forms.TabPage
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents Button52 As System.Windows.Forms.Button
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ConsoleBox As System.Windows.Forms.ListBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SafeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivationRequestToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActivationNuvotonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateFirwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewMotherBoardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditTheMotherboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestKeyboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectMotherBoardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IthernetDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POSTCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MFRC522ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LangToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents РусскийToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PolishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents العربيةToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents РortuguêsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents فارسیToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewDatabaseBetaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeviceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button53 As System.Windows.Forms.Button
    Friend WithEvents Button54 As System.Windows.Forms.Button
    Friend WithEvents Button51 As System.Windows.Forms.Button
    Friend WithEvents Button50 As System.Windows.Forms.Button
    Friend WithEvents Button49 As System.Windows.Forms.Button
    Friend WithEvents Button48 As System.Windows.Forms.Button
    Friend WithEvents Button47 As System.Windows.Forms.Button
    Friend WithEvents Button46 As System.Windows.Forms.Button
    Friend WithEvents Button45 As System.Windows.Forms.Button
    Friend WithEvents Button44 As System.Windows.Forms.Button
    Friend WithEvents Button43 As System.Windows.Forms.Button
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents Button55 As System.Windows.Forms.Button
    Friend WithEvents Button56 As System.Windows.Forms.Button
    Friend WithEvents Button57 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button58 As System.Windows.Forms.Button
    Friend WithEvents Button59 As System.Windows.Forms.Button
    Friend WithEvents Button60 As System.Windows.Forms.Button
    Friend WithEvents Button61 As System.Windows.Forms.Button
    Friend WithEvents Button62 As System.Windows.Forms.Button
    Friend WithEvents Button63 As System.Windows.Forms.Button
    Friend WithEvents Button64 As System.Windows.Forms.Button
    Friend WithEvents Button65 As System.Windows.Forms.Button
    Friend WithEvents Button66 As System.Windows.Forms.Button
    Friend WithEvents Button67 As System.Windows.Forms.Button
    Friend WithEvents Button68 As System.Windows.Forms.Button
    Friend WithEvents Button69 As System.Windows.Forms.Button
    Friend WithEvents Button70 As System.Windows.Forms.Button
    Friend WithEvents Button71 As System.Windows.Forms.Button
    Friend WithEvents Button72 As System.Windows.Forms.Button
    Friend WithEvents Button73 As System.Windows.Forms.Button
    Friend WithEvents Button74 As System.Windows.Forms.Button
    Friend WithEvents Button75 As System.Windows.Forms.Button
    Friend WithEvents Button76 As System.Windows.Forms.Button
    Friend WithEvents Button77 As System.Windows.Forms.Button
    Friend WithEvents Button78 As System.Windows.Forms.Button
    Friend WithEvents Button79 As System.Windows.Forms.Button
    Friend WithEvents Button80 As System.Windows.Forms.Button
    Friend WithEvents Button81 As System.Windows.Forms.Button
    Friend WithEvents Button82 As System.Windows.Forms.Button
    Friend WithEvents Button83 As System.Windows.Forms.Button
    Friend WithEvents Button84 As System.Windows.Forms.Button
    Friend WithEvents Button85 As System.Windows.Forms.Button
    Friend WithEvents Button86 As System.Windows.Forms.Button
    Friend WithEvents Button87 As System.Windows.Forms.Button
    Friend WithEvents Button88 As System.Windows.Forms.Button
    Friend WithEvents RequestRestoreSerialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
