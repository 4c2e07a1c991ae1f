Partial Class dlgFilter
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.CheckBox37 = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.CheckBox38 = New System.Windows.Forms.CheckBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.CheckBox39 = New System.Windows.Forms.CheckBox()
        Me.CheckBox40 = New System.Windows.Forms.CheckBox()
        Me.CheckBox41 = New System.Windows.Forms.CheckBox()
        Me.CheckBox42 = New System.Windows.Forms.CheckBox()
        Me.CheckBox43 = New System.Windows.Forms.CheckBox()
        Me.CheckBox44 = New System.Windows.Forms.CheckBox()
        Me.CheckBox45 = New System.Windows.Forms.CheckBox()
        Me.CheckBox46 = New System.Windows.Forms.CheckBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.CheckBox47 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker7 = New System.Windows.Forms.DateTimePicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DateTimePicker8 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox48 = New System.Windows.Forms.CheckBox()
        Me.CheckBox49 = New System.Windows.Forms.CheckBox()
        Me.CheckBox50 = New System.Windows.Forms.CheckBox()
        Me.CheckBox51 = New System.Windows.Forms.CheckBox()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.CheckBox52 = New System.Windows.Forms.CheckBox()
        Me.CheckBox53 = New System.Windows.Forms.CheckBox()
        Me.CheckBox54 = New System.Windows.Forms.CheckBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
        Me.ComboBox12 = New System.Windows.Forms.ComboBox()
        Me.CheckBox55 = New System.Windows.Forms.CheckBox()
        Me.CheckBox56 = New System.Windows.Forms.CheckBox()
        Me.CheckBox57 = New System.Windows.Forms.CheckBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.CheckBox58 = New System.Windows.Forms.CheckBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.RadioButton17 = New System.Windows.Forms.RadioButton()
        Me.RadioButton18 = New System.Windows.Forms.RadioButton()
        Me.CheckBox59 = New System.Windows.Forms.CheckBox()
        Me.CheckBox60 = New System.Windows.Forms.CheckBox()
        Me.CheckBox61 = New System.Windows.Forms.CheckBox()
        Me.CheckBox62 = New System.Windows.Forms.CheckBox()
        Me.CheckBox63 = New System.Windows.Forms.CheckBox()
        Me.CheckBox64 = New System.Windows.Forms.CheckBox()
        Me.CheckBox65 = New System.Windows.Forms.CheckBox()
        Me.CheckBox66 = New System.Windows.Forms.CheckBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.CheckBox67 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker9 = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DateTimePicker10 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox68 = New System.Windows.Forms.CheckBox()
        Me.CheckBox69 = New System.Windows.Forms.CheckBox()
        Me.CheckBox70 = New System.Windows.Forms.CheckBox()
        Me.CheckBox71 = New System.Windows.Forms.CheckBox()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.CheckBox72 = New System.Windows.Forms.CheckBox()
        Me.CheckBox73 = New System.Windows.Forms.CheckBox()
        Me.CheckBox74 = New System.Windows.Forms.CheckBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.ComboBox15 = New System.Windows.Forms.ComboBox()
        Me.ComboBox16 = New System.Windows.Forms.ComboBox()
        Me.CheckBox75 = New System.Windows.Forms.CheckBox()
        Me.CheckBox76 = New System.Windows.Forms.CheckBox()
        Me.lblGide = New System.Windows.Forms.Label()
        Me.cmbStore = New System.Windows.Forms.ComboBox()
        Me.cmbCRITICAL = New System.Windows.Forms.ComboBox()
        Me.dtpPeriodT = New System.Windows.Forms.DateTimePicker()
        Me.dtpPeriodF = New System.Windows.Forms.DateTimePicker()
        Me.txtPartsCode = New System.Windows.Forms.TextBox()
        Me.txtParts = New System.Windows.Forms.TextBox()
        Me.txtCostCode = New System.Windows.Forms.TextBox()
        Me.lblSpare = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.chkMaintenanceCode = New System.Windows.Forms.CheckBox()
        Me.chkStore = New System.Windows.Forms.CheckBox()
        Me.chkPeriod = New System.Windows.Forms.CheckBox()
        Me.chkSpare = New System.Windows.Forms.CheckBox()
        Me.chkTMSA = New System.Windows.Forms.CheckBox()
        Me.chkPartsCode = New System.Windows.Forms.CheckBox()
        Me.chkParts = New System.Windows.Forms.CheckBox()
        Me.chkCost = New System.Windows.Forms.CheckBox()
        Me.chkEquipCode = New System.Windows.Forms.CheckBox()
        Me.txtEquipCode = New System.Windows.Forms.TextBox()
        Me.chkEquipment = New System.Windows.Forms.CheckBox()
        Me.txtEquipment = New System.Windows.Forms.TextBox()
        Me.chkMaker = New System.Windows.Forms.CheckBox()
        Me.txtMaker = New System.Windows.Forms.TextBox()
        Me.chkDrawingNo = New System.Windows.Forms.CheckBox()
        Me.txtDrawingNo1 = New System.Windows.Forms.TextBox()
        Me.txtDrawingNo2 = New System.Windows.Forms.TextBox()
        Me.txtCRITICAL = New System.Windows.Forms.TextBox()
        Me.chkItemCode = New System.Windows.Forms.CheckBox()
        Me.txtItemCode = New System.Windows.Forms.TextBox()
        Me.chkUnit = New System.Windows.Forms.CheckBox()
        Me.txtUnit = New System.Windows.Forms.TextBox()
        Me.txtSpareF = New System.Windows.Forms.TextBox()
        Me.txtSpareT = New System.Windows.Forms.TextBox()
        Me.txtWorkT = New System.Windows.Forms.TextBox()
        Me.txtWorkF = New System.Windows.Forms.TextBox()
        Me.lblWork = New System.Windows.Forms.Label()
        Me.chkWork = New System.Windows.Forms.CheckBox()
        Me.txtONHNDT = New System.Windows.Forms.TextBox()
        Me.txtONHNDF = New System.Windows.Forms.TextBox()
        Me.lblONHND = New System.Windows.Forms.Label()
        Me.chkONHND = New System.Windows.Forms.CheckBox()
        Me.txtONORDT = New System.Windows.Forms.TextBox()
        Me.txtONORDF = New System.Windows.Forms.TextBox()
        Me.lblONORD = New System.Windows.Forms.Label()
        Me.chkONORD = New System.Windows.Forms.CheckBox()
        Me.txtREQDT = New System.Windows.Forms.TextBox()
        Me.txtREQDF = New System.Windows.Forms.TextBox()
        Me.lblREQD = New System.Windows.Forms.Label()
        Me.chkREQD = New System.Windows.Forms.CheckBox()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.chkRemarks = New System.Windows.Forms.CheckBox()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.txtStore = New System.Windows.Forms.TextBox()
        Me.txtPriceT = New System.Windows.Forms.TextBox()
        Me.txtPriceF = New System.Windows.Forms.TextBox()
        Me.lblPrice = New System.Windows.Forms.Label()
        Me.chkPrice = New System.Windows.Forms.CheckBox()
        Me.txtMaintenanceCode = New System.Windows.Forms.TextBox()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.chkItem = New System.Windows.Forms.CheckBox()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.txtTMSA = New System.Windows.Forms.TextBox()
        Me.cmbTMSA = New System.Windows.Forms.ComboBox()
        Me.chkModified = New System.Windows.Forms.CheckBox()
        Me.btnCode = New System.Windows.Forms.Button()
        Me.cmbEquipCode = New System.Windows.Forms.ComboBox()
        Me.chkDockUse = New System.Windows.Forms.CheckBox()
        Me.txtFinishedPlan = New System.Windows.Forms.TextBox()
        Me.chkFinishedPlan = New System.Windows.Forms.CheckBox()
        Me.chkGeneric = New System.Windows.Forms.CheckBox()
        Me.cmbGeneric = New System.Windows.Forms.ComboBox()
        Me.chkIHMPart = New System.Windows.Forms.CheckBox()
        Me.cmbIHMPart = New System.Windows.Forms.ComboBox()
        Me.cmbIHMTable = New System.Windows.Forms.ComboBox()
        Me.chkIHMTable = New System.Windows.Forms.CheckBox()
        Me.chkSDoc = New System.Windows.Forms.CheckBox()
        Me.chkMD = New System.Windows.Forms.CheckBox()
        Me.chkSMD = New System.Windows.Forms.CheckBox()
        Me.txtMaterials = New System.Windows.Forms.TextBox()
        Me.chkMaterials = New System.Windows.Forms.CheckBox()
        Me.txtPWU = New System.Windows.Forms.TextBox()
        Me.chkPWU = New System.Windows.Forms.CheckBox()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(370, 340)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(99, 20)
        Me.CheckBox1.TabIndex = 32
        Me.CheckBox1.Text = "Port Helper"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(252, 340)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(102, 20)
        Me.CheckBox2.TabIndex = 31
        Me.CheckBox2.Text = "Ship's Crew"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(134, 340)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(83, 20)
        Me.CheckBox3.TabIndex = 30
        Me.CheckBox3.Text = "Dry Dock"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(134, 297)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(446, 20)
        Me.ComboBox1.TabIndex = 29
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(188, 254)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(392, 20)
        Me.ComboBox2.TabIndex = 28
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(134, 255)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(48, 19)
        Me.TextBox1.TabIndex = 27
        Me.TextBox1.Text = "AAA"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(134, 52)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(446, 19)
        Me.TextBox2.TabIndex = 13
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(331, 18)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(250, 20)
        Me.ComboBox3.TabIndex = 12
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(134, 18)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(191, 20)
        Me.ComboBox4.TabIndex = 11
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(252, 211)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(96, 19)
        Me.DateTimePicker1.TabIndex = 26
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(234, 213)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 18)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "-"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(134, 211)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(96, 19)
        Me.DateTimePicker2.TabIndex = 24
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker3.Location = New System.Drawing.Point(252, 169)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(96, 19)
        Me.DateTimePicker3.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(234, 171)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 18)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "-"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker4.Location = New System.Drawing.Point(134, 169)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(96, 19)
        Me.DateTimePicker4.TabIndex = 21
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(252, 88)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(96, 19)
        Me.TextBox3.TabIndex = 20
        Me.TextBox3.Text = "99999"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(234, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 18)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "-"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(134, 88)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(96, 19)
        Me.TextBox4.TabIndex = 18
        Me.TextBox4.Text = "0"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(488, 131)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(72, 20)
        Me.CheckBox4.TabIndex = 17
        Me.CheckBox4.Text = "D (Day)"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(370, 131)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(88, 20)
        Me.CheckBox5.TabIndex = 16
        Me.CheckBox5.Text = "W (Week)"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(252, 131)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(89, 20)
        Me.CheckBox6.TabIndex = 15
        Me.CheckBox6.Text = "M (Month)"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(134, 131)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(107, 20)
        Me.CheckBox7.TabIndex = 14
        Me.CheckBox7.Text = "H (Run Hour)"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(503, 454)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 29)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(412, 454)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 29)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(12, 338)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(73, 20)
        Me.CheckBox8.TabIndex = 8
        Me.CheckBox8.Text = "Worker"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(12, 297)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(56, 20)
        Me.CheckBox9.TabIndex = 7
        Me.CheckBox9.Text = "SMS"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(12, 258)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(49, 20)
        Me.CheckBox10.TabIndex = 6
        Me.CheckBox10.Text = "PIC"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(11, 215)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(85, 20)
        Me.CheckBox11.TabIndex = 5
        Me.CheckBox11.Text = "Due Date"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(11, 171)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(86, 20)
        Me.CheckBox12.TabIndex = 4
        Me.CheckBox12.Text = "Last Date"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(11, 131)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(52, 20)
        Me.CheckBox13.TabIndex = 3
        Me.CheckBox13.Text = "Unit"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(11, 92)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(75, 20)
        Me.CheckBox14.TabIndex = 2
        Me.CheckBox14.Text = "Interval"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New System.Drawing.Point(11, 55)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(55, 20)
        Me.CheckBox15.TabIndex = 1
        Me.CheckBox15.Text = "Item"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Location = New System.Drawing.Point(11, 19)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(60, 20)
        Me.CheckBox16.TabIndex = 0
        Me.CheckBox16.Text = "Code"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'CheckBox37
        '
        Me.CheckBox37.AutoSize = True
        Me.CheckBox37.Location = New System.Drawing.Point(12, 392)
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.Size = New System.Drawing.Size(106, 16)
        Me.CheckBox37.TabIndex = 59
        Me.CheckBox37.Text = "Ship's Comment"
        Me.CheckBox37.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.RadioButton7)
        Me.Panel4.Controls.Add(Me.RadioButton8)
        Me.Panel4.Location = New System.Drawing.Point(159, 392)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(142, 22)
        Me.Panel4.TabIndex = 60
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(73, 1)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(37, 16)
        Me.RadioButton7.TabIndex = 1
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "No"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(12, 1)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(42, 16)
        Me.RadioButton8.TabIndex = 0
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "Yes"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.RadioButton9)
        Me.Panel5.Controls.Add(Me.RadioButton10)
        Me.Panel5.Location = New System.Drawing.Point(159, 358)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(142, 22)
        Me.Panel5.TabIndex = 58
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(73, 1)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(37, 16)
        Me.RadioButton9.TabIndex = 1
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "No"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(12, 1)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(42, 16)
        Me.RadioButton10.TabIndex = 0
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "Yes"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'CheckBox38
        '
        Me.CheckBox38.AutoSize = True
        Me.CheckBox38.Location = New System.Drawing.Point(12, 358)
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.Size = New System.Drawing.Size(119, 16)
        Me.CheckBox38.TabIndex = 57
        Me.CheckBox38.Text = "Pending for Repair"
        Me.CheckBox38.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.RadioButton11)
        Me.Panel6.Controls.Add(Me.RadioButton12)
        Me.Panel6.Location = New System.Drawing.Point(159, 324)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(142, 22)
        Me.Panel6.TabIndex = 56
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(73, 1)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(37, 16)
        Me.RadioButton11.TabIndex = 1
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "No"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(12, 1)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(42, 16)
        Me.RadioButton12.TabIndex = 0
        Me.RadioButton12.TabStop = True
        Me.RadioButton12.Text = "Yes"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'CheckBox39
        '
        Me.CheckBox39.AutoSize = True
        Me.CheckBox39.Location = New System.Drawing.Point(12, 324)
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.Size = New System.Drawing.Size(112, 16)
        Me.CheckBox39.TabIndex = 55
        Me.CheckBox39.Text = "Pending for Dock"
        Me.CheckBox39.UseVisualStyleBackColor = True
        '
        'CheckBox40
        '
        Me.CheckBox40.AutoSize = True
        Me.CheckBox40.Location = New System.Drawing.Point(308, 290)
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.Size = New System.Drawing.Size(62, 16)
        Me.CheckBox40.TabIndex = 54
        Me.CheckBox40.Text = "Trouble"
        Me.CheckBox40.UseVisualStyleBackColor = True
        '
        'CheckBox41
        '
        Me.CheckBox41.AutoSize = True
        Me.CheckBox41.Location = New System.Drawing.Point(134, 290)
        Me.CheckBox41.Name = "CheckBox41"
        Me.CheckBox41.Size = New System.Drawing.Size(136, 16)
        Me.CheckBox41.TabIndex = 53
        Me.CheckBox41.Text = "Repair && Maintenance"
        Me.CheckBox41.UseVisualStyleBackColor = True
        '
        'CheckBox42
        '
        Me.CheckBox42.AutoSize = True
        Me.CheckBox42.Location = New System.Drawing.Point(12, 290)
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.Size = New System.Drawing.Size(64, 16)
        Me.CheckBox42.TabIndex = 52
        Me.CheckBox42.Text = "Pending"
        Me.CheckBox42.UseVisualStyleBackColor = True
        '
        'CheckBox43
        '
        Me.CheckBox43.AutoSize = True
        Me.CheckBox43.Location = New System.Drawing.Point(425, 256)
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.Size = New System.Drawing.Size(77, 16)
        Me.CheckBox43.TabIndex = 51
        Me.CheckBox43.Text = "Postopone"
        Me.CheckBox43.UseVisualStyleBackColor = True
        '
        'CheckBox44
        '
        Me.CheckBox44.AutoSize = True
        Me.CheckBox44.Location = New System.Drawing.Point(307, 256)
        Me.CheckBox44.Name = "CheckBox44"
        Me.CheckBox44.Size = New System.Drawing.Size(62, 16)
        Me.CheckBox44.TabIndex = 50
        Me.CheckBox44.Text = "Trouble"
        Me.CheckBox44.UseVisualStyleBackColor = True
        '
        'CheckBox45
        '
        Me.CheckBox45.AutoSize = True
        Me.CheckBox45.Location = New System.Drawing.Point(133, 256)
        Me.CheckBox45.Name = "CheckBox45"
        Me.CheckBox45.Size = New System.Drawing.Size(136, 16)
        Me.CheckBox45.TabIndex = 49
        Me.CheckBox45.Text = "Repair && Maintenance"
        Me.CheckBox45.UseVisualStyleBackColor = True
        '
        'CheckBox46
        '
        Me.CheckBox46.AutoSize = True
        Me.CheckBox46.Location = New System.Drawing.Point(11, 256)
        Me.CheckBox46.Name = "CheckBox46"
        Me.CheckBox46.Size = New System.Drawing.Size(58, 16)
        Me.CheckBox46.TabIndex = 48
        Me.CheckBox46.Text = "Report"
        Me.CheckBox46.UseVisualStyleBackColor = True
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(134, 222)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(96, 19)
        Me.TextBox8.TabIndex = 47
        Me.TextBox8.Text = "0"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox47
        '
        Me.CheckBox47.AutoSize = True
        Me.CheckBox47.Location = New System.Drawing.Point(11, 222)
        Me.CheckBox47.Name = "CheckBox47"
        Me.CheckBox47.Size = New System.Drawing.Size(62, 16)
        Me.CheckBox47.TabIndex = 46
        Me.CheckBox47.Text = "Interval"
        Me.CheckBox47.UseVisualStyleBackColor = True
        '
        'DateTimePicker7
        '
        Me.DateTimePicker7.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker7.Location = New System.Drawing.Point(252, 188)
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.Size = New System.Drawing.Size(96, 19)
        Me.DateTimePicker7.TabIndex = 45
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(234, 188)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 18)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "-"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePicker8
        '
        Me.DateTimePicker8.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker8.Location = New System.Drawing.Point(134, 188)
        Me.DateTimePicker8.Name = "DateTimePicker8"
        Me.DateTimePicker8.Size = New System.Drawing.Size(96, 19)
        Me.DateTimePicker8.TabIndex = 43
        '
        'CheckBox48
        '
        Me.CheckBox48.AutoSize = True
        Me.CheckBox48.Location = New System.Drawing.Point(11, 188)
        Me.CheckBox48.Name = "CheckBox48"
        Me.CheckBox48.Size = New System.Drawing.Size(74, 16)
        Me.CheckBox48.TabIndex = 42
        Me.CheckBox48.Text = "Last Date"
        Me.CheckBox48.UseVisualStyleBackColor = True
        '
        'CheckBox49
        '
        Me.CheckBox49.AutoSize = True
        Me.CheckBox49.Location = New System.Drawing.Point(369, 154)
        Me.CheckBox49.Name = "CheckBox49"
        Me.CheckBox49.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox49.TabIndex = 41
        Me.CheckBox49.Text = "Port Helper"
        Me.CheckBox49.UseVisualStyleBackColor = True
        '
        'CheckBox50
        '
        Me.CheckBox50.AutoSize = True
        Me.CheckBox50.Location = New System.Drawing.Point(251, 154)
        Me.CheckBox50.Name = "CheckBox50"
        Me.CheckBox50.Size = New System.Drawing.Size(84, 16)
        Me.CheckBox50.TabIndex = 40
        Me.CheckBox50.Text = "Ship's Crew"
        Me.CheckBox50.UseVisualStyleBackColor = True
        '
        'CheckBox51
        '
        Me.CheckBox51.AutoSize = True
        Me.CheckBox51.Location = New System.Drawing.Point(133, 154)
        Me.CheckBox51.Name = "CheckBox51"
        Me.CheckBox51.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox51.TabIndex = 39
        Me.CheckBox51.Text = "Dry Dock"
        Me.CheckBox51.UseVisualStyleBackColor = True
        '
        'ComboBox9
        '
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(133, 120)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(446, 20)
        Me.ComboBox9.TabIndex = 38
        '
        'ComboBox10
        '
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Location = New System.Drawing.Point(187, 86)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(392, 20)
        Me.ComboBox10.TabIndex = 37
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(133, 87)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(48, 19)
        Me.TextBox9.TabIndex = 36
        Me.TextBox9.Text = "AAA"
        '
        'CheckBox52
        '
        Me.CheckBox52.AutoSize = True
        Me.CheckBox52.Location = New System.Drawing.Point(11, 154)
        Me.CheckBox52.Name = "CheckBox52"
        Me.CheckBox52.Size = New System.Drawing.Size(59, 16)
        Me.CheckBox52.TabIndex = 35
        Me.CheckBox52.Text = "Worker"
        Me.CheckBox52.UseVisualStyleBackColor = True
        '
        'CheckBox53
        '
        Me.CheckBox53.AutoSize = True
        Me.CheckBox53.Location = New System.Drawing.Point(11, 120)
        Me.CheckBox53.Name = "CheckBox53"
        Me.CheckBox53.Size = New System.Drawing.Size(47, 16)
        Me.CheckBox53.TabIndex = 34
        Me.CheckBox53.Text = "SMS"
        Me.CheckBox53.UseVisualStyleBackColor = True
        '
        'CheckBox54
        '
        Me.CheckBox54.AutoSize = True
        Me.CheckBox54.Location = New System.Drawing.Point(11, 86)
        Me.CheckBox54.Name = "CheckBox54"
        Me.CheckBox54.Size = New System.Drawing.Size(42, 16)
        Me.CheckBox54.TabIndex = 33
        Me.CheckBox54.Text = "PIC"
        Me.CheckBox54.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(134, 52)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(446, 19)
        Me.TextBox10.TabIndex = 18
        '
        'ComboBox11
        '
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Location = New System.Drawing.Point(331, 18)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(250, 20)
        Me.ComboBox11.TabIndex = 17
        '
        'ComboBox12
        '
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.Location = New System.Drawing.Point(134, 18)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(191, 20)
        Me.ComboBox12.TabIndex = 16
        '
        'CheckBox55
        '
        Me.CheckBox55.AutoSize = True
        Me.CheckBox55.Location = New System.Drawing.Point(11, 52)
        Me.CheckBox55.Name = "CheckBox55"
        Me.CheckBox55.Size = New System.Drawing.Size(46, 16)
        Me.CheckBox55.TabIndex = 15
        Me.CheckBox55.Text = "Item"
        Me.CheckBox55.UseVisualStyleBackColor = True
        '
        'CheckBox56
        '
        Me.CheckBox56.AutoSize = True
        Me.CheckBox56.Location = New System.Drawing.Point(11, 18)
        Me.CheckBox56.Name = "CheckBox56"
        Me.CheckBox56.Size = New System.Drawing.Size(50, 16)
        Me.CheckBox56.TabIndex = 14
        Me.CheckBox56.Text = "Code"
        Me.CheckBox56.UseVisualStyleBackColor = True
        '
        'CheckBox57
        '
        Me.CheckBox57.AutoSize = True
        Me.CheckBox57.Location = New System.Drawing.Point(12, 392)
        Me.CheckBox57.Name = "CheckBox57"
        Me.CheckBox57.Size = New System.Drawing.Size(106, 16)
        Me.CheckBox57.TabIndex = 59
        Me.CheckBox57.Text = "Ship's Comment"
        Me.CheckBox57.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.RadioButton13)
        Me.Panel7.Controls.Add(Me.RadioButton14)
        Me.Panel7.Location = New System.Drawing.Point(159, 392)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(142, 22)
        Me.Panel7.TabIndex = 60
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(73, 1)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(37, 16)
        Me.RadioButton13.TabIndex = 1
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Text = "No"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(12, 1)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(42, 16)
        Me.RadioButton14.TabIndex = 0
        Me.RadioButton14.TabStop = True
        Me.RadioButton14.Text = "Yes"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.RadioButton15)
        Me.Panel8.Controls.Add(Me.RadioButton16)
        Me.Panel8.Location = New System.Drawing.Point(159, 358)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(142, 22)
        Me.Panel8.TabIndex = 58
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(73, 1)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(37, 16)
        Me.RadioButton15.TabIndex = 1
        Me.RadioButton15.TabStop = True
        Me.RadioButton15.Text = "No"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(12, 1)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(42, 16)
        Me.RadioButton16.TabIndex = 0
        Me.RadioButton16.TabStop = True
        Me.RadioButton16.Text = "Yes"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'CheckBox58
        '
        Me.CheckBox58.AutoSize = True
        Me.CheckBox58.Location = New System.Drawing.Point(12, 358)
        Me.CheckBox58.Name = "CheckBox58"
        Me.CheckBox58.Size = New System.Drawing.Size(119, 16)
        Me.CheckBox58.TabIndex = 57
        Me.CheckBox58.Text = "Pending for Repair"
        Me.CheckBox58.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.RadioButton17)
        Me.Panel9.Controls.Add(Me.RadioButton18)
        Me.Panel9.Location = New System.Drawing.Point(159, 324)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(142, 22)
        Me.Panel9.TabIndex = 56
        '
        'RadioButton17
        '
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Location = New System.Drawing.Point(73, 1)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(37, 16)
        Me.RadioButton17.TabIndex = 1
        Me.RadioButton17.TabStop = True
        Me.RadioButton17.Text = "No"
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'RadioButton18
        '
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Location = New System.Drawing.Point(12, 1)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(42, 16)
        Me.RadioButton18.TabIndex = 0
        Me.RadioButton18.TabStop = True
        Me.RadioButton18.Text = "Yes"
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'CheckBox59
        '
        Me.CheckBox59.AutoSize = True
        Me.CheckBox59.Location = New System.Drawing.Point(12, 324)
        Me.CheckBox59.Name = "CheckBox59"
        Me.CheckBox59.Size = New System.Drawing.Size(112, 16)
        Me.CheckBox59.TabIndex = 55
        Me.CheckBox59.Text = "Pending for Dock"
        Me.CheckBox59.UseVisualStyleBackColor = True
        '
        'CheckBox60
        '
        Me.CheckBox60.AutoSize = True
        Me.CheckBox60.Location = New System.Drawing.Point(308, 290)
        Me.CheckBox60.Name = "CheckBox60"
        Me.CheckBox60.Size = New System.Drawing.Size(62, 16)
        Me.CheckBox60.TabIndex = 54
        Me.CheckBox60.Text = "Trouble"
        Me.CheckBox60.UseVisualStyleBackColor = True
        '
        'CheckBox61
        '
        Me.CheckBox61.AutoSize = True
        Me.CheckBox61.Location = New System.Drawing.Point(134, 290)
        Me.CheckBox61.Name = "CheckBox61"
        Me.CheckBox61.Size = New System.Drawing.Size(136, 16)
        Me.CheckBox61.TabIndex = 53
        Me.CheckBox61.Text = "Repair && Maintenance"
        Me.CheckBox61.UseVisualStyleBackColor = True
        '
        'CheckBox62
        '
        Me.CheckBox62.AutoSize = True
        Me.CheckBox62.Location = New System.Drawing.Point(12, 290)
        Me.CheckBox62.Name = "CheckBox62"
        Me.CheckBox62.Size = New System.Drawing.Size(64, 16)
        Me.CheckBox62.TabIndex = 52
        Me.CheckBox62.Text = "Pending"
        Me.CheckBox62.UseVisualStyleBackColor = True
        '
        'CheckBox63
        '
        Me.CheckBox63.AutoSize = True
        Me.CheckBox63.Location = New System.Drawing.Point(425, 256)
        Me.CheckBox63.Name = "CheckBox63"
        Me.CheckBox63.Size = New System.Drawing.Size(77, 16)
        Me.CheckBox63.TabIndex = 51
        Me.CheckBox63.Text = "Postopone"
        Me.CheckBox63.UseVisualStyleBackColor = True
        '
        'CheckBox64
        '
        Me.CheckBox64.AutoSize = True
        Me.CheckBox64.Location = New System.Drawing.Point(307, 256)
        Me.CheckBox64.Name = "CheckBox64"
        Me.CheckBox64.Size = New System.Drawing.Size(62, 16)
        Me.CheckBox64.TabIndex = 50
        Me.CheckBox64.Text = "Trouble"
        Me.CheckBox64.UseVisualStyleBackColor = True
        '
        'CheckBox65
        '
        Me.CheckBox65.AutoSize = True
        Me.CheckBox65.Location = New System.Drawing.Point(133, 256)
        Me.CheckBox65.Name = "CheckBox65"
        Me.CheckBox65.Size = New System.Drawing.Size(136, 16)
        Me.CheckBox65.TabIndex = 49
        Me.CheckBox65.Text = "Repair && Maintenance"
        Me.CheckBox65.UseVisualStyleBackColor = True
        '
        'CheckBox66
        '
        Me.CheckBox66.AutoSize = True
        Me.CheckBox66.Location = New System.Drawing.Point(11, 256)
        Me.CheckBox66.Name = "CheckBox66"
        Me.CheckBox66.Size = New System.Drawing.Size(58, 16)
        Me.CheckBox66.TabIndex = 48
        Me.CheckBox66.Text = "Report"
        Me.CheckBox66.UseVisualStyleBackColor = True
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(134, 222)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(96, 19)
        Me.TextBox11.TabIndex = 47
        Me.TextBox11.Text = "0"
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox67
        '
        Me.CheckBox67.AutoSize = True
        Me.CheckBox67.Location = New System.Drawing.Point(11, 222)
        Me.CheckBox67.Name = "CheckBox67"
        Me.CheckBox67.Size = New System.Drawing.Size(62, 16)
        Me.CheckBox67.TabIndex = 46
        Me.CheckBox67.Text = "Interval"
        Me.CheckBox67.UseVisualStyleBackColor = True
        '
        'DateTimePicker9
        '
        Me.DateTimePicker9.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker9.Location = New System.Drawing.Point(252, 188)
        Me.DateTimePicker9.Name = "DateTimePicker9"
        Me.DateTimePicker9.Size = New System.Drawing.Size(96, 19)
        Me.DateTimePicker9.TabIndex = 45
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(234, 188)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 18)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "-"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePicker10
        '
        Me.DateTimePicker10.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker10.Location = New System.Drawing.Point(134, 188)
        Me.DateTimePicker10.Name = "DateTimePicker10"
        Me.DateTimePicker10.Size = New System.Drawing.Size(96, 19)
        Me.DateTimePicker10.TabIndex = 43
        '
        'CheckBox68
        '
        Me.CheckBox68.AutoSize = True
        Me.CheckBox68.Location = New System.Drawing.Point(11, 188)
        Me.CheckBox68.Name = "CheckBox68"
        Me.CheckBox68.Size = New System.Drawing.Size(74, 16)
        Me.CheckBox68.TabIndex = 42
        Me.CheckBox68.Text = "Last Date"
        Me.CheckBox68.UseVisualStyleBackColor = True
        '
        'CheckBox69
        '
        Me.CheckBox69.AutoSize = True
        Me.CheckBox69.Location = New System.Drawing.Point(369, 154)
        Me.CheckBox69.Name = "CheckBox69"
        Me.CheckBox69.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox69.TabIndex = 41
        Me.CheckBox69.Text = "Port Helper"
        Me.CheckBox69.UseVisualStyleBackColor = True
        '
        'CheckBox70
        '
        Me.CheckBox70.AutoSize = True
        Me.CheckBox70.Location = New System.Drawing.Point(251, 154)
        Me.CheckBox70.Name = "CheckBox70"
        Me.CheckBox70.Size = New System.Drawing.Size(84, 16)
        Me.CheckBox70.TabIndex = 40
        Me.CheckBox70.Text = "Ship's Crew"
        Me.CheckBox70.UseVisualStyleBackColor = True
        '
        'CheckBox71
        '
        Me.CheckBox71.AutoSize = True
        Me.CheckBox71.Location = New System.Drawing.Point(133, 154)
        Me.CheckBox71.Name = "CheckBox71"
        Me.CheckBox71.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox71.TabIndex = 39
        Me.CheckBox71.Text = "Dry Dock"
        Me.CheckBox71.UseVisualStyleBackColor = True
        '
        'ComboBox13
        '
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.Location = New System.Drawing.Point(133, 120)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(446, 20)
        Me.ComboBox13.TabIndex = 38
        '
        'ComboBox14
        '
        Me.ComboBox14.FormattingEnabled = True
        Me.ComboBox14.Location = New System.Drawing.Point(187, 86)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(392, 20)
        Me.ComboBox14.TabIndex = 37
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(133, 87)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(48, 19)
        Me.TextBox12.TabIndex = 36
        Me.TextBox12.Text = "AAA"
        '
        'CheckBox72
        '
        Me.CheckBox72.AutoSize = True
        Me.CheckBox72.Location = New System.Drawing.Point(11, 154)
        Me.CheckBox72.Name = "CheckBox72"
        Me.CheckBox72.Size = New System.Drawing.Size(59, 16)
        Me.CheckBox72.TabIndex = 35
        Me.CheckBox72.Text = "Worker"
        Me.CheckBox72.UseVisualStyleBackColor = True
        '
        'CheckBox73
        '
        Me.CheckBox73.AutoSize = True
        Me.CheckBox73.Location = New System.Drawing.Point(11, 120)
        Me.CheckBox73.Name = "CheckBox73"
        Me.CheckBox73.Size = New System.Drawing.Size(47, 16)
        Me.CheckBox73.TabIndex = 34
        Me.CheckBox73.Text = "SMS"
        Me.CheckBox73.UseVisualStyleBackColor = True
        '
        'CheckBox74
        '
        Me.CheckBox74.AutoSize = True
        Me.CheckBox74.Location = New System.Drawing.Point(11, 86)
        Me.CheckBox74.Name = "CheckBox74"
        Me.CheckBox74.Size = New System.Drawing.Size(42, 16)
        Me.CheckBox74.TabIndex = 33
        Me.CheckBox74.Text = "PIC"
        Me.CheckBox74.UseVisualStyleBackColor = True
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(134, 52)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(446, 19)
        Me.TextBox13.TabIndex = 18
        '
        'ComboBox15
        '
        Me.ComboBox15.FormattingEnabled = True
        Me.ComboBox15.Location = New System.Drawing.Point(331, 18)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(250, 20)
        Me.ComboBox15.TabIndex = 17
        '
        'ComboBox16
        '
        Me.ComboBox16.FormattingEnabled = True
        Me.ComboBox16.Location = New System.Drawing.Point(134, 18)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(191, 20)
        Me.ComboBox16.TabIndex = 16
        '
        'CheckBox75
        '
        Me.CheckBox75.AutoSize = True
        Me.CheckBox75.Location = New System.Drawing.Point(11, 52)
        Me.CheckBox75.Name = "CheckBox75"
        Me.CheckBox75.Size = New System.Drawing.Size(46, 16)
        Me.CheckBox75.TabIndex = 15
        Me.CheckBox75.Text = "Item"
        Me.CheckBox75.UseVisualStyleBackColor = True
        '
        'CheckBox76
        '
        Me.CheckBox76.AutoSize = True
        Me.CheckBox76.Location = New System.Drawing.Point(11, 18)
        Me.CheckBox76.Name = "CheckBox76"
        Me.CheckBox76.Size = New System.Drawing.Size(50, 16)
        Me.CheckBox76.TabIndex = 14
        Me.CheckBox76.Text = "Code"
        Me.CheckBox76.UseVisualStyleBackColor = True
        '
        'lblGide
        '
        Me.lblGide.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblGide.ForeColor = System.Drawing.Color.Navy
        Me.lblGide.Location = New System.Drawing.Point(12, 9)
        Me.lblGide.Name = "lblGide"
        Me.lblGide.Size = New System.Drawing.Size(584, 25)
        Me.lblGide.TabIndex = 1
        Me.lblGide.Text = "Set filter condition and click [OK] button."
        Me.lblGide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbStore
        '
        Me.cmbStore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStore.FormattingEnabled = True
        Me.cmbStore.Location = New System.Drawing.Point(148, 455)
        Me.cmbStore.Name = "cmbStore"
        Me.cmbStore.Size = New System.Drawing.Size(47, 23)
        Me.cmbStore.TabIndex = 46
        '
        'cmbCRITICAL
        '
        Me.cmbCRITICAL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCRITICAL.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCRITICAL.FormattingEnabled = True
        Me.cmbCRITICAL.Location = New System.Drawing.Point(148, 237)
        Me.cmbCRITICAL.MaxLength = 3
        Me.cmbCRITICAL.Name = "cmbCRITICAL"
        Me.cmbCRITICAL.Size = New System.Drawing.Size(33, 23)
        Me.cmbCRITICAL.TabIndex = 20
        '
        'dtpPeriodT
        '
        Me.dtpPeriodT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpPeriodT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPeriodT.Location = New System.Drawing.Point(282, 529)
        Me.dtpPeriodT.Name = "dtpPeriodT"
        Me.dtpPeriodT.Size = New System.Drawing.Size(110, 21)
        Me.dtpPeriodT.TabIndex = 55
        '
        'dtpPeriodF
        '
        Me.dtpPeriodF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpPeriodF.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpPeriodF.Location = New System.Drawing.Point(148, 528)
        Me.dtpPeriodF.Name = "dtpPeriodF"
        Me.dtpPeriodF.Size = New System.Drawing.Size(110, 21)
        Me.dtpPeriodF.TabIndex = 54
        '
        'txtPartsCode
        '
        Me.txtPartsCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartsCode.Location = New System.Drawing.Point(148, 166)
        Me.txtPartsCode.MaxLength = 8
        Me.txtPartsCode.Name = "txtPartsCode"
        Me.txtPartsCode.Size = New System.Drawing.Size(244, 21)
        Me.txtPartsCode.TabIndex = 13
        Me.txtPartsCode.WordWrap = False
        '
        'txtParts
        '
        Me.txtParts.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParts.Location = New System.Drawing.Point(148, 142)
        Me.txtParts.MaxLength = 8
        Me.txtParts.Name = "txtParts"
        Me.txtParts.Size = New System.Drawing.Size(560, 21)
        Me.txtParts.TabIndex = 11
        Me.txtParts.WordWrap = False
        '
        'txtCostCode
        '
        Me.txtCostCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCostCode.Location = New System.Drawing.Point(148, 118)
        Me.txtCostCode.MaxLength = 100
        Me.txtCostCode.Name = "txtCostCode"
        Me.txtCostCode.Size = New System.Drawing.Size(120, 21)
        Me.txtCostCode.TabIndex = 9
        Me.txtCostCode.WordWrap = False
        '
        'lblSpare
        '
        Me.lblSpare.AutoSize = True
        Me.lblSpare.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpare.Location = New System.Drawing.Point(207, 312)
        Me.lblSpare.Name = "lblSpare"
        Me.lblSpare.Size = New System.Drawing.Size(17, 18)
        Me.lblSpare.TabIndex = 131
        Me.lblSpare.Text = "~"
        Me.lblSpare.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(621, 644)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 29)
        Me.btnCancel.TabIndex = 64
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(530, 644)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 29)
        Me.btnOK.TabIndex = 63
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'chkMaintenanceCode
        '
        Me.chkMaintenanceCode.AutoSize = True
        Me.chkMaintenanceCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMaintenanceCode.Location = New System.Drawing.Point(16, 553)
        Me.chkMaintenanceCode.Name = "chkMaintenanceCode"
        Me.chkMaintenanceCode.Size = New System.Drawing.Size(131, 19)
        Me.chkMaintenanceCode.TabIndex = 56
        Me.chkMaintenanceCode.Text = "Maintenance Code"
        Me.chkMaintenanceCode.UseVisualStyleBackColor = True
        '
        'chkStore
        '
        Me.chkStore.AutoSize = True
        Me.chkStore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStore.Location = New System.Drawing.Point(16, 458)
        Me.chkStore.Name = "chkStore"
        Me.chkStore.Size = New System.Drawing.Size(57, 19)
        Me.chkStore.TabIndex = 45
        Me.chkStore.Text = "Store"
        Me.chkStore.UseVisualStyleBackColor = True
        '
        'chkPeriod
        '
        Me.chkPeriod.AutoSize = True
        Me.chkPeriod.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPeriod.Location = New System.Drawing.Point(16, 530)
        Me.chkPeriod.Name = "chkPeriod"
        Me.chkPeriod.Size = New System.Drawing.Size(63, 19)
        Me.chkPeriod.TabIndex = 53
        Me.chkPeriod.Text = "Period"
        Me.chkPeriod.UseVisualStyleBackColor = True
        '
        'chkSpare
        '
        Me.chkSpare.AutoSize = True
        Me.chkSpare.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSpare.Location = New System.Drawing.Point(16, 313)
        Me.chkSpare.Name = "chkSpare"
        Me.chkSpare.Size = New System.Drawing.Size(78, 19)
        Me.chkSpare.TabIndex = 30
        Me.chkSpare.Text = "Standard"
        Me.chkSpare.UseVisualStyleBackColor = True
        '
        'chkTMSA
        '
        Me.chkTMSA.AutoSize = True
        Me.chkTMSA.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTMSA.Location = New System.Drawing.Point(16, 239)
        Me.chkTMSA.Name = "chkTMSA"
        Me.chkTMSA.Size = New System.Drawing.Size(59, 19)
        Me.chkTMSA.TabIndex = 19
        Me.chkTMSA.Text = "TMSA"
        Me.chkTMSA.UseVisualStyleBackColor = True
        '
        'chkPartsCode
        '
        Me.chkPartsCode.AutoSize = True
        Me.chkPartsCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPartsCode.Location = New System.Drawing.Point(16, 167)
        Me.chkPartsCode.Name = "chkPartsCode"
        Me.chkPartsCode.Size = New System.Drawing.Size(82, 19)
        Me.chkPartsCode.TabIndex = 12
        Me.chkPartsCode.Text = "Part Code"
        Me.chkPartsCode.UseVisualStyleBackColor = True
        '
        'chkParts
        '
        Me.chkParts.AutoSize = True
        Me.chkParts.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkParts.Location = New System.Drawing.Point(16, 142)
        Me.chkParts.Name = "chkParts"
        Me.chkParts.Size = New System.Drawing.Size(57, 19)
        Me.chkParts.TabIndex = 10
        Me.chkParts.Text = "Parts"
        Me.chkParts.UseVisualStyleBackColor = True
        '
        'chkCost
        '
        Me.chkCost.AutoSize = True
        Me.chkCost.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCost.Location = New System.Drawing.Point(16, 118)
        Me.chkCost.Name = "chkCost"
        Me.chkCost.Size = New System.Drawing.Size(52, 19)
        Me.chkCost.TabIndex = 8
        Me.chkCost.Text = "Cost"
        Me.chkCost.UseVisualStyleBackColor = True
        '
        'chkEquipCode
        '
        Me.chkEquipCode.AutoSize = True
        Me.chkEquipCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEquipCode.Location = New System.Drawing.Point(16, 46)
        Me.chkEquipCode.Name = "chkEquipCode"
        Me.chkEquipCode.Size = New System.Drawing.Size(55, 19)
        Me.chkEquipCode.TabIndex = 1
        Me.chkEquipCode.Text = "Code"
        Me.chkEquipCode.UseVisualStyleBackColor = True
        '
        'txtEquipCode
        '
        Me.txtEquipCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtEquipCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEquipCode.Location = New System.Drawing.Point(252, 45)
        Me.txtEquipCode.MaxLength = 8
        Me.txtEquipCode.Name = "txtEquipCode"
        Me.txtEquipCode.Size = New System.Drawing.Size(69, 21)
        Me.txtEquipCode.TabIndex = 3
        Me.txtEquipCode.WordWrap = False
        '
        'chkEquipment
        '
        Me.chkEquipment.AutoSize = True
        Me.chkEquipment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEquipment.Location = New System.Drawing.Point(16, 70)
        Me.chkEquipment.Name = "chkEquipment"
        Me.chkEquipment.Size = New System.Drawing.Size(86, 19)
        Me.chkEquipment.TabIndex = 4
        Me.chkEquipment.Text = "Equipment"
        Me.chkEquipment.UseVisualStyleBackColor = True
        '
        'txtEquipment
        '
        Me.txtEquipment.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEquipment.Location = New System.Drawing.Point(148, 70)
        Me.txtEquipment.MaxLength = 100
        Me.txtEquipment.Name = "txtEquipment"
        Me.txtEquipment.Size = New System.Drawing.Size(360, 21)
        Me.txtEquipment.TabIndex = 5
        Me.txtEquipment.WordWrap = False
        '
        'chkMaker
        '
        Me.chkMaker.AutoSize = True
        Me.chkMaker.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMaker.Location = New System.Drawing.Point(16, 94)
        Me.chkMaker.Name = "chkMaker"
        Me.chkMaker.Size = New System.Drawing.Size(62, 19)
        Me.chkMaker.TabIndex = 6
        Me.chkMaker.Text = "Maker"
        Me.chkMaker.UseVisualStyleBackColor = True
        '
        'txtMaker
        '
        Me.txtMaker.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaker.Location = New System.Drawing.Point(148, 94)
        Me.txtMaker.MaxLength = 100
        Me.txtMaker.Name = "txtMaker"
        Me.txtMaker.Size = New System.Drawing.Size(360, 21)
        Me.txtMaker.TabIndex = 7
        '
        'chkDrawingNo
        '
        Me.chkDrawingNo.AutoSize = True
        Me.chkDrawingNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDrawingNo.Location = New System.Drawing.Point(16, 215)
        Me.chkDrawingNo.Name = "chkDrawingNo"
        Me.chkDrawingNo.Size = New System.Drawing.Size(94, 19)
        Me.chkDrawingNo.TabIndex = 16
        Me.chkDrawingNo.Text = "Drawing No."
        Me.chkDrawingNo.UseVisualStyleBackColor = True
        '
        'txtDrawingNo1
        '
        Me.txtDrawingNo1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrawingNo1.Location = New System.Drawing.Point(148, 214)
        Me.txtDrawingNo1.MaxLength = 100
        Me.txtDrawingNo1.Name = "txtDrawingNo1"
        Me.txtDrawingNo1.Size = New System.Drawing.Size(120, 21)
        Me.txtDrawingNo1.TabIndex = 17
        Me.txtDrawingNo1.WordWrap = False
        '
        'txtDrawingNo2
        '
        Me.txtDrawingNo2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDrawingNo2.Location = New System.Drawing.Point(272, 214)
        Me.txtDrawingNo2.MaxLength = 100
        Me.txtDrawingNo2.Name = "txtDrawingNo2"
        Me.txtDrawingNo2.Size = New System.Drawing.Size(120, 21)
        Me.txtDrawingNo2.TabIndex = 18
        Me.txtDrawingNo2.WordWrap = False
        '
        'txtCRITICAL
        '
        Me.txtCRITICAL.BackColor = System.Drawing.SystemColors.Window
        Me.txtCRITICAL.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCRITICAL.Location = New System.Drawing.Point(184, 238)
        Me.txtCRITICAL.MaxLength = 3
        Me.txtCRITICAL.Name = "txtCRITICAL"
        Me.txtCRITICAL.ReadOnly = True
        Me.txtCRITICAL.Size = New System.Drawing.Size(84, 21)
        Me.txtCRITICAL.TabIndex = 21
        '
        'chkItemCode
        '
        Me.chkItemCode.AutoSize = True
        Me.chkItemCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkItemCode.Location = New System.Drawing.Point(16, 263)
        Me.chkItemCode.Name = "chkItemCode"
        Me.chkItemCode.Size = New System.Drawing.Size(83, 19)
        Me.chkItemCode.TabIndex = 26
        Me.chkItemCode.Text = "Item Code"
        Me.chkItemCode.UseVisualStyleBackColor = True
        '
        'txtItemCode
        '
        Me.txtItemCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemCode.Location = New System.Drawing.Point(148, 262)
        Me.txtItemCode.MaxLength = 100
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.Size = New System.Drawing.Size(244, 21)
        Me.txtItemCode.TabIndex = 27
        Me.txtItemCode.WordWrap = False
        '
        'chkUnit
        '
        Me.chkUnit.AutoSize = True
        Me.chkUnit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUnit.Location = New System.Drawing.Point(16, 288)
        Me.chkUnit.Name = "chkUnit"
        Me.chkUnit.Size = New System.Drawing.Size(48, 19)
        Me.chkUnit.TabIndex = 28
        Me.chkUnit.Text = "Unit"
        Me.chkUnit.UseVisualStyleBackColor = True
        '
        'txtUnit
        '
        Me.txtUnit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnit.Location = New System.Drawing.Point(148, 285)
        Me.txtUnit.MaxLength = 100
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Size = New System.Drawing.Size(46, 21)
        Me.txtUnit.TabIndex = 29
        Me.txtUnit.WordWrap = False
        '
        'txtSpareF
        '
        Me.txtSpareF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpareF.Location = New System.Drawing.Point(148, 309)
        Me.txtSpareF.MaxLength = 6
        Me.txtSpareF.Name = "txtSpareF"
        Me.txtSpareF.Size = New System.Drawing.Size(55, 21)
        Me.txtSpareF.TabIndex = 31
        Me.txtSpareF.Text = "0"
        Me.txtSpareF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSpareT
        '
        Me.txtSpareT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpareT.Location = New System.Drawing.Point(228, 310)
        Me.txtSpareT.MaxLength = 6
        Me.txtSpareT.Name = "txtSpareT"
        Me.txtSpareT.Size = New System.Drawing.Size(55, 21)
        Me.txtSpareT.TabIndex = 32
        Me.txtSpareT.Text = "999,999"
        Me.txtSpareT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWorkT
        '
        Me.txtWorkT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWorkT.Location = New System.Drawing.Point(228, 333)
        Me.txtWorkT.MaxLength = 6
        Me.txtWorkT.Name = "txtWorkT"
        Me.txtWorkT.Size = New System.Drawing.Size(55, 21)
        Me.txtWorkT.TabIndex = 35
        Me.txtWorkT.Text = "999,999"
        Me.txtWorkT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWorkF
        '
        Me.txtWorkF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWorkF.Location = New System.Drawing.Point(148, 332)
        Me.txtWorkF.MaxLength = 6
        Me.txtWorkF.Name = "txtWorkF"
        Me.txtWorkF.Size = New System.Drawing.Size(55, 21)
        Me.txtWorkF.TabIndex = 34
        Me.txtWorkF.Text = "0"
        Me.txtWorkF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblWork
        '
        Me.lblWork.AutoSize = True
        Me.lblWork.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWork.Location = New System.Drawing.Point(207, 335)
        Me.lblWork.Name = "lblWork"
        Me.lblWork.Size = New System.Drawing.Size(17, 18)
        Me.lblWork.TabIndex = 181
        Me.lblWork.Text = "~"
        Me.lblWork.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkWork
        '
        Me.chkWork.AutoSize = True
        Me.chkWork.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWork.Location = New System.Drawing.Point(16, 336)
        Me.chkWork.Name = "chkWork"
        Me.chkWork.Size = New System.Drawing.Size(74, 19)
        Me.chkWork.TabIndex = 33
        Me.chkWork.Text = "Working"
        Me.chkWork.UseVisualStyleBackColor = True
        '
        'txtONHNDT
        '
        Me.txtONHNDT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtONHNDT.Location = New System.Drawing.Point(228, 386)
        Me.txtONHNDT.MaxLength = 6
        Me.txtONHNDT.Name = "txtONHNDT"
        Me.txtONHNDT.Size = New System.Drawing.Size(55, 21)
        Me.txtONHNDT.TabIndex = 38
        Me.txtONHNDT.Text = "999,999"
        Me.txtONHNDT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtONHNDF
        '
        Me.txtONHNDF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtONHNDF.Location = New System.Drawing.Point(148, 385)
        Me.txtONHNDF.MaxLength = 6
        Me.txtONHNDF.Name = "txtONHNDF"
        Me.txtONHNDF.Size = New System.Drawing.Size(55, 21)
        Me.txtONHNDF.TabIndex = 37
        Me.txtONHNDF.Text = "0"
        Me.txtONHNDF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblONHND
        '
        Me.lblONHND.AutoSize = True
        Me.lblONHND.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONHND.Location = New System.Drawing.Point(207, 388)
        Me.lblONHND.Name = "lblONHND"
        Me.lblONHND.Size = New System.Drawing.Size(17, 18)
        Me.lblONHND.TabIndex = 187
        Me.lblONHND.Text = "~"
        Me.lblONHND.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkONHND
        '
        Me.chkONHND.AutoSize = True
        Me.chkONHND.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkONHND.Location = New System.Drawing.Point(16, 389)
        Me.chkONHND.Name = "chkONHND"
        Me.chkONHND.Size = New System.Drawing.Size(97, 19)
        Me.chkONHND.TabIndex = 36
        Me.chkONHND.Text = "Spare R.O.B."
        Me.chkONHND.UseVisualStyleBackColor = True
        '
        'txtONORDT
        '
        Me.txtONORDT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtONORDT.Location = New System.Drawing.Point(228, 409)
        Me.txtONORDT.MaxLength = 6
        Me.txtONORDT.Name = "txtONORDT"
        Me.txtONORDT.Size = New System.Drawing.Size(55, 21)
        Me.txtONORDT.TabIndex = 41
        Me.txtONORDT.Text = "999,999"
        Me.txtONORDT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtONORDF
        '
        Me.txtONORDF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtONORDF.Location = New System.Drawing.Point(148, 408)
        Me.txtONORDF.MaxLength = 6
        Me.txtONORDF.Name = "txtONORDF"
        Me.txtONORDF.Size = New System.Drawing.Size(55, 21)
        Me.txtONORDF.TabIndex = 40
        Me.txtONORDF.Text = "0"
        Me.txtONORDF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblONORD
        '
        Me.lblONORD.AutoSize = True
        Me.lblONORD.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONORD.Location = New System.Drawing.Point(207, 411)
        Me.lblONORD.Name = "lblONORD"
        Me.lblONORD.Size = New System.Drawing.Size(17, 18)
        Me.lblONORD.TabIndex = 193
        Me.lblONORD.Text = "~"
        Me.lblONORD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkONORD
        '
        Me.chkONORD.AutoSize = True
        Me.chkONORD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkONORD.Location = New System.Drawing.Point(16, 412)
        Me.chkONORD.Name = "chkONORD"
        Me.chkONORD.Size = New System.Drawing.Size(78, 19)
        Me.chkONORD.TabIndex = 39
        Me.chkONORD.Text = "On Order"
        Me.chkONORD.UseVisualStyleBackColor = True
        '
        'txtREQDT
        '
        Me.txtREQDT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtREQDT.Location = New System.Drawing.Point(228, 432)
        Me.txtREQDT.MaxLength = 6
        Me.txtREQDT.Name = "txtREQDT"
        Me.txtREQDT.Size = New System.Drawing.Size(55, 21)
        Me.txtREQDT.TabIndex = 44
        Me.txtREQDT.Text = "999,999"
        Me.txtREQDT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtREQDF
        '
        Me.txtREQDF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtREQDF.Location = New System.Drawing.Point(148, 431)
        Me.txtREQDF.MaxLength = 6
        Me.txtREQDF.Name = "txtREQDF"
        Me.txtREQDF.Size = New System.Drawing.Size(55, 21)
        Me.txtREQDF.TabIndex = 43
        Me.txtREQDF.Text = "0"
        Me.txtREQDF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblREQD
        '
        Me.lblREQD.AutoSize = True
        Me.lblREQD.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblREQD.Location = New System.Drawing.Point(207, 434)
        Me.lblREQD.Name = "lblREQD"
        Me.lblREQD.Size = New System.Drawing.Size(17, 18)
        Me.lblREQD.TabIndex = 199
        Me.lblREQD.Text = "~"
        Me.lblREQD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkREQD
        '
        Me.chkREQD.AutoSize = True
        Me.chkREQD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkREQD.Location = New System.Drawing.Point(16, 435)
        Me.chkREQD.Name = "chkREQD"
        Me.chkREQD.Size = New System.Drawing.Size(77, 19)
        Me.chkREQD.TabIndex = 42
        Me.chkREQD.Text = "Required"
        Me.chkREQD.UseVisualStyleBackColor = True
        '
        'txtRemarks
        '
        Me.txtRemarks.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemarks.Location = New System.Drawing.Point(148, 505)
        Me.txtRemarks.MaxLength = 8
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(560, 21)
        Me.txtRemarks.TabIndex = 52
        Me.txtRemarks.WordWrap = False
        '
        'chkRemarks
        '
        Me.chkRemarks.AutoSize = True
        Me.chkRemarks.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRemarks.Location = New System.Drawing.Point(16, 506)
        Me.chkRemarks.Name = "chkRemarks"
        Me.chkRemarks.Size = New System.Drawing.Size(78, 19)
        Me.chkRemarks.TabIndex = 51
        Me.chkRemarks.Text = "Remarks"
        Me.chkRemarks.UseVisualStyleBackColor = True
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPeriod.Location = New System.Drawing.Point(261, 532)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(17, 18)
        Me.lblPeriod.TabIndex = 207
        Me.lblPeriod.Text = "~"
        Me.lblPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStore
        '
        Me.txtStore.BackColor = System.Drawing.SystemColors.Window
        Me.txtStore.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStore.Location = New System.Drawing.Point(197, 456)
        Me.txtStore.MaxLength = 100
        Me.txtStore.Name = "txtStore"
        Me.txtStore.ReadOnly = True
        Me.txtStore.Size = New System.Drawing.Size(195, 21)
        Me.txtStore.TabIndex = 47
        Me.txtStore.WordWrap = False
        '
        'txtPriceT
        '
        Me.txtPriceT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPriceT.Location = New System.Drawing.Point(282, 481)
        Me.txtPriceT.MaxLength = 10
        Me.txtPriceT.Name = "txtPriceT"
        Me.txtPriceT.Size = New System.Drawing.Size(110, 21)
        Me.txtPriceT.TabIndex = 50
        Me.txtPriceT.Text = "999,999,999"
        Me.txtPriceT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPriceF
        '
        Me.txtPriceF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPriceF.Location = New System.Drawing.Point(148, 481)
        Me.txtPriceF.MaxLength = 10
        Me.txtPriceF.Name = "txtPriceF"
        Me.txtPriceF.Size = New System.Drawing.Size(110, 21)
        Me.txtPriceF.TabIndex = 49
        Me.txtPriceF.Text = "0"
        Me.txtPriceF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrice
        '
        Me.lblPrice.AutoSize = True
        Me.lblPrice.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrice.Location = New System.Drawing.Point(261, 484)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(17, 18)
        Me.lblPrice.TabIndex = 211
        Me.lblPrice.Text = "~"
        Me.lblPrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkPrice
        '
        Me.chkPrice.AutoSize = True
        Me.chkPrice.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrice.Location = New System.Drawing.Point(16, 482)
        Me.chkPrice.Name = "chkPrice"
        Me.chkPrice.Size = New System.Drawing.Size(81, 19)
        Me.chkPrice.TabIndex = 48
        Me.chkPrice.Text = "Unit Price"
        Me.chkPrice.UseVisualStyleBackColor = True
        '
        'txtMaintenanceCode
        '
        Me.txtMaintenanceCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaintenanceCode.Location = New System.Drawing.Point(148, 552)
        Me.txtMaintenanceCode.MaxLength = 100
        Me.txtMaintenanceCode.Name = "txtMaintenanceCode"
        Me.txtMaintenanceCode.Size = New System.Drawing.Size(244, 21)
        Me.txtMaintenanceCode.TabIndex = 57
        Me.txtMaintenanceCode.WordWrap = False
        '
        'txtItem
        '
        Me.txtItem.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(148, 576)
        Me.txtItem.MaxLength = 100
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(244, 21)
        Me.txtItem.TabIndex = 59
        Me.txtItem.WordWrap = False
        '
        'chkItem
        '
        Me.chkItem.AutoSize = True
        Me.chkItem.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkItem.Location = New System.Drawing.Point(16, 577)
        Me.chkItem.Name = "chkItem"
        Me.chkItem.Size = New System.Drawing.Size(51, 19)
        Me.chkItem.TabIndex = 58
        Me.chkItem.Text = "Item"
        Me.chkItem.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.Color.Transparent
        Me.btnReset.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReset.Location = New System.Drawing.Point(14, 651)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(85, 29)
        Me.btnReset.TabIndex = 62
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = False
        '
        'txtTMSA
        '
        Me.txtTMSA.BackColor = System.Drawing.SystemColors.Window
        Me.txtTMSA.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTMSA.Location = New System.Drawing.Point(308, 238)
        Me.txtTMSA.MaxLength = 3
        Me.txtTMSA.Name = "txtTMSA"
        Me.txtTMSA.ReadOnly = True
        Me.txtTMSA.Size = New System.Drawing.Size(84, 21)
        Me.txtTMSA.TabIndex = 23
        '
        'cmbTMSA
        '
        Me.cmbTMSA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTMSA.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTMSA.FormattingEnabled = True
        Me.cmbTMSA.Location = New System.Drawing.Point(272, 237)
        Me.cmbTMSA.MaxLength = 3
        Me.cmbTMSA.Name = "cmbTMSA"
        Me.cmbTMSA.Size = New System.Drawing.Size(33, 23)
        Me.cmbTMSA.TabIndex = 22
        '
        'chkModified
        '
        Me.chkModified.AutoSize = True
        Me.chkModified.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkModified.Location = New System.Drawing.Point(16, 601)
        Me.chkModified.Name = "chkModified"
        Me.chkModified.Size = New System.Drawing.Size(74, 19)
        Me.chkModified.TabIndex = 60
        Me.chkModified.Text = "Modified"
        Me.chkModified.UseVisualStyleBackColor = True
        '
        'btnCode
        '
        Me.btnCode.BackColor = System.Drawing.Color.Transparent
        Me.btnCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCode.Location = New System.Drawing.Point(147, 43)
        Me.btnCode.Name = "btnCode"
        Me.btnCode.Size = New System.Drawing.Size(85, 24)
        Me.btnCode.TabIndex = 216
        Me.btnCode.Text = "Select"
        Me.btnCode.UseVisualStyleBackColor = False
        '
        'cmbEquipCode
        '
        Me.cmbEquipCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEquipCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEquipCode.FormattingEnabled = True
        Me.cmbEquipCode.Location = New System.Drawing.Point(147, 44)
        Me.cmbEquipCode.MaxLength = 6
        Me.cmbEquipCode.Name = "cmbEquipCode"
        Me.cmbEquipCode.Size = New System.Drawing.Size(100, 23)
        Me.cmbEquipCode.TabIndex = 217
        '
        'chkDockUse
        '
        Me.chkDockUse.AutoSize = True
        Me.chkDockUse.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDockUse.Location = New System.Drawing.Point(16, 626)
        Me.chkDockUse.Name = "chkDockUse"
        Me.chkDockUse.Size = New System.Drawing.Size(80, 19)
        Me.chkDockUse.TabIndex = 61
        Me.chkDockUse.Text = "Dock Use"
        Me.chkDockUse.UseVisualStyleBackColor = True
        '
        'txtFinishedPlan
        '
        Me.txtFinishedPlan.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFinishedPlan.Location = New System.Drawing.Point(148, 190)
        Me.txtFinishedPlan.MaxLength = 50
        Me.txtFinishedPlan.Name = "txtFinishedPlan"
        Me.txtFinishedPlan.Size = New System.Drawing.Size(244, 21)
        Me.txtFinishedPlan.TabIndex = 15
        Me.txtFinishedPlan.WordWrap = False
        '
        'chkFinishedPlan
        '
        Me.chkFinishedPlan.AutoSize = True
        Me.chkFinishedPlan.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFinishedPlan.Location = New System.Drawing.Point(16, 191)
        Me.chkFinishedPlan.Name = "chkFinishedPlan"
        Me.chkFinishedPlan.Size = New System.Drawing.Size(101, 19)
        Me.chkFinishedPlan.TabIndex = 14
        Me.chkFinishedPlan.Text = "Finished Plan"
        Me.chkFinishedPlan.UseVisualStyleBackColor = True
        '
        'chkGeneric
        '
        Me.chkGeneric.AutoSize = True
        Me.chkGeneric.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGeneric.Location = New System.Drawing.Point(16, 362)
        Me.chkGeneric.Name = "chkGeneric"
        Me.chkGeneric.Size = New System.Drawing.Size(119, 19)
        Me.chkGeneric.TabIndex = 218
        Me.chkGeneric.Text = "Genuine/Generic"
        Me.chkGeneric.UseVisualStyleBackColor = True
        '
        'cmbGeneric
        '
        Me.cmbGeneric.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeneric.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGeneric.FormattingEnabled = True
        Me.cmbGeneric.Items.AddRange(New Object() {"Genuine", "Generic"})
        Me.cmbGeneric.Location = New System.Drawing.Point(147, 358)
        Me.cmbGeneric.MaxLength = 6
        Me.cmbGeneric.Name = "cmbGeneric"
        Me.cmbGeneric.Size = New System.Drawing.Size(97, 23)
        Me.cmbGeneric.TabIndex = 219
        '
        'chkIHMPart
        '
        Me.chkIHMPart.AutoSize = True
        Me.chkIHMPart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIHMPart.Location = New System.Drawing.Point(417, 288)
        Me.chkIHMPart.Name = "chkIHMPart"
        Me.chkIHMPart.Size = New System.Drawing.Size(74, 19)
        Me.chkIHMPart.TabIndex = 218
        Me.chkIHMPart.Text = "IHM Part"
        Me.chkIHMPart.UseVisualStyleBackColor = True
        '
        'cmbIHMPart
        '
        Me.cmbIHMPart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIHMPart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIHMPart.FormattingEnabled = True
        Me.cmbIHMPart.Location = New System.Drawing.Point(550, 285)
        Me.cmbIHMPart.Name = "cmbIHMPart"
        Me.cmbIHMPart.Size = New System.Drawing.Size(47, 23)
        Me.cmbIHMPart.TabIndex = 219
        '
        'cmbIHMTable
        '
        Me.cmbIHMTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIHMTable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbIHMTable.FormattingEnabled = True
        Me.cmbIHMTable.Location = New System.Drawing.Point(550, 312)
        Me.cmbIHMTable.Name = "cmbIHMTable"
        Me.cmbIHMTable.Size = New System.Drawing.Size(47, 23)
        Me.cmbIHMTable.TabIndex = 221
        '
        'chkIHMTable
        '
        Me.chkIHMTable.AutoSize = True
        Me.chkIHMTable.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIHMTable.Location = New System.Drawing.Point(417, 313)
        Me.chkIHMTable.Name = "chkIHMTable"
        Me.chkIHMTable.Size = New System.Drawing.Size(80, 19)
        Me.chkIHMTable.TabIndex = 220
        Me.chkIHMTable.Text = "IHM Table"
        Me.chkIHMTable.UseVisualStyleBackColor = True
        '
        'chkSDoc
        '
        Me.chkSDoc.AutoSize = True
        Me.chkSDoc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkSDoc.Location = New System.Drawing.Point(417, 380)
        Me.chkSDoc.Name = "chkSDoc"
        Me.chkSDoc.Size = New System.Drawing.Size(57, 19)
        Me.chkSDoc.TabIndex = 224
        Me.chkSDoc.Text = "SDoC"
        Me.chkSDoc.UseVisualStyleBackColor = True
        '
        'chkMD
        '
        Me.chkMD.AutoSize = True
        Me.chkMD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkMD.Location = New System.Drawing.Point(417, 358)
        Me.chkMD.Name = "chkMD"
        Me.chkMD.Size = New System.Drawing.Size(44, 19)
        Me.chkMD.TabIndex = 223
        Me.chkMD.Text = "MD"
        Me.chkMD.UseVisualStyleBackColor = True
        '
        'chkSMD
        '
        Me.chkSMD.AutoSize = True
        Me.chkSMD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chkSMD.Location = New System.Drawing.Point(417, 336)
        Me.chkSMD.Name = "chkSMD"
        Me.chkSMD.Size = New System.Drawing.Size(52, 19)
        Me.chkSMD.TabIndex = 222
        Me.chkSMD.Text = "SMD"
        Me.chkSMD.UseVisualStyleBackColor = True
        '
        'txtMaterials
        '
        Me.txtMaterials.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaterials.Location = New System.Drawing.Point(550, 403)
        Me.txtMaterials.MaxLength = 50
        Me.txtMaterials.Name = "txtMaterials"
        Me.txtMaterials.Size = New System.Drawing.Size(244, 21)
        Me.txtMaterials.TabIndex = 226
        Me.txtMaterials.WordWrap = False
        '
        'chkMaterials
        '
        Me.chkMaterials.AutoSize = True
        Me.chkMaterials.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMaterials.Location = New System.Drawing.Point(417, 406)
        Me.chkMaterials.Name = "chkMaterials"
        Me.chkMaterials.Size = New System.Drawing.Size(79, 19)
        Me.chkMaterials.TabIndex = 225
        Me.chkMaterials.Text = "Materials"
        Me.chkMaterials.UseVisualStyleBackColor = True
        '
        'txtPWU
        '
        Me.txtPWU.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPWU.Location = New System.Drawing.Point(550, 427)
        Me.txtPWU.MaxLength = 50
        Me.txtPWU.Name = "txtPWU"
        Me.txtPWU.Size = New System.Drawing.Size(244, 21)
        Me.txtPWU.TabIndex = 228
        Me.txtPWU.WordWrap = False
        '
        'chkPWU
        '
        Me.chkPWU.AutoSize = True
        Me.chkPWU.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPWU.Location = New System.Drawing.Point(417, 429)
        Me.chkPWU.Name = "chkPWU"
        Me.chkPWU.Size = New System.Drawing.Size(130, 19)
        Me.chkPWU.TabIndex = 227
        Me.chkPWU.Text = "Parts Where Used"
        Me.chkPWU.UseVisualStyleBackColor = True
        '
        'dlgFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(808, 684)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbGeneric)
        Me.Controls.Add(Me.chkGeneric)
        Me.Controls.Add(Me.txtPWU)
        Me.Controls.Add(Me.chkPWU)
        Me.Controls.Add(Me.txtMaterials)
        Me.Controls.Add(Me.chkMaterials)
        Me.Controls.Add(Me.chkSDoc)
        Me.Controls.Add(Me.chkMD)
        Me.Controls.Add(Me.chkSMD)
        Me.Controls.Add(Me.cmbIHMTable)
        Me.Controls.Add(Me.chkIHMTable)
        Me.Controls.Add(Me.cmbIHMPart)
        Me.Controls.Add(Me.chkIHMPart)
        Me.Controls.Add(Me.txtFinishedPlan)
        Me.Controls.Add(Me.chkFinishedPlan)
        Me.Controls.Add(Me.chkDockUse)
        Me.Controls.Add(Me.cmbEquipCode)
        Me.Controls.Add(Me.btnCode)
        Me.Controls.Add(Me.chkModified)
        Me.Controls.Add(Me.txtTMSA)
        Me.Controls.Add(Me.cmbTMSA)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.txtItem)
        Me.Controls.Add(Me.chkItem)
        Me.Controls.Add(Me.txtMaintenanceCode)
        Me.Controls.Add(Me.txtPriceT)
        Me.Controls.Add(Me.txtPriceF)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.chkPrice)
        Me.Controls.Add(Me.txtStore)
        Me.Controls.Add(Me.lblPeriod)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.chkRemarks)
        Me.Controls.Add(Me.txtREQDT)
        Me.Controls.Add(Me.txtREQDF)
        Me.Controls.Add(Me.lblREQD)
        Me.Controls.Add(Me.chkREQD)
        Me.Controls.Add(Me.txtONORDT)
        Me.Controls.Add(Me.txtONORDF)
        Me.Controls.Add(Me.lblONORD)
        Me.Controls.Add(Me.chkONORD)
        Me.Controls.Add(Me.txtONHNDT)
        Me.Controls.Add(Me.txtONHNDF)
        Me.Controls.Add(Me.lblONHND)
        Me.Controls.Add(Me.chkONHND)
        Me.Controls.Add(Me.txtWorkT)
        Me.Controls.Add(Me.txtWorkF)
        Me.Controls.Add(Me.lblWork)
        Me.Controls.Add(Me.chkWork)
        Me.Controls.Add(Me.txtSpareT)
        Me.Controls.Add(Me.txtSpareF)
        Me.Controls.Add(Me.txtUnit)
        Me.Controls.Add(Me.chkUnit)
        Me.Controls.Add(Me.txtItemCode)
        Me.Controls.Add(Me.chkItemCode)
        Me.Controls.Add(Me.txtCRITICAL)
        Me.Controls.Add(Me.txtDrawingNo2)
        Me.Controls.Add(Me.txtDrawingNo1)
        Me.Controls.Add(Me.chkDrawingNo)
        Me.Controls.Add(Me.txtMaker)
        Me.Controls.Add(Me.chkMaker)
        Me.Controls.Add(Me.txtEquipment)
        Me.Controls.Add(Me.chkEquipment)
        Me.Controls.Add(Me.txtEquipCode)
        Me.Controls.Add(Me.cmbStore)
        Me.Controls.Add(Me.cmbCRITICAL)
        Me.Controls.Add(Me.dtpPeriodT)
        Me.Controls.Add(Me.dtpPeriodF)
        Me.Controls.Add(Me.txtPartsCode)
        Me.Controls.Add(Me.txtParts)
        Me.Controls.Add(Me.txtCostCode)
        Me.Controls.Add(Me.lblSpare)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkMaintenanceCode)
        Me.Controls.Add(Me.chkStore)
        Me.Controls.Add(Me.chkPeriod)
        Me.Controls.Add(Me.chkSpare)
        Me.Controls.Add(Me.chkTMSA)
        Me.Controls.Add(Me.chkPartsCode)
        Me.Controls.Add(Me.chkParts)
        Me.Controls.Add(Me.chkCost)
        Me.Controls.Add(Me.chkEquipCode)
        Me.Controls.Add(Me.lblGide)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgFilter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter"
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
