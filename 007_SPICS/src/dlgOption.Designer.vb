<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOption
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgOption))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grpOrderNotification = New System.Windows.Forms.GroupBox()
        Me.numUnorderNotification = New System.Windows.Forms.NumericUpDown()
        Me.lblOrderNotification = New System.Windows.Forms.Label()
        Me.grpStandard = New System.Windows.Forms.GroupBox()
        Me.optRule = New System.Windows.Forms.RadioButton()
        Me.optStd = New System.Windows.Forms.RadioButton()
        Me.grpImpExpType = New System.Windows.Forms.GroupBox()
        Me.grpExp = New System.Windows.Forms.GroupBox()
        Me.rbManual_E = New System.Windows.Forms.RadioButton()
        Me.rbAuto_E = New System.Windows.Forms.RadioButton()
        Me.grpImp = New System.Windows.Forms.GroupBox()
        Me.rbManual_I = New System.Windows.Forms.RadioButton()
        Me.rbAuto_I = New System.Windows.Forms.RadioButton()
        Me.grpTNInfo = New System.Windows.Forms.GroupBox()
        Me.btnTNInfo = New System.Windows.Forms.Button()
        Me.grpImport = New System.Windows.Forms.GroupBox()
        Me.btnBrowsI = New System.Windows.Forms.Button()
        Me.rbtnAUTOImp_2 = New System.Windows.Forms.RadioButton()
        Me.rbtnAUTOImp_1 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.grpEmail = New System.Windows.Forms.GroupBox()
        Me.rbtnMailType2 = New System.Windows.Forms.RadioButton()
        Me.rbtnMailType1 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.numtxtUID = New System.Windows.Forms.NumericUpDown()
        Me.btnEM = New System.Windows.Forms.Button()
        Me.chkEM = New System.Windows.Forms.CheckBox()
        Me.GrpCurrency = New System.Windows.Forms.GroupBox()
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.cmbCFormat = New System.Windows.Forms.ComboBox()
        Me.txtCurrency = New System.Windows.Forms.TextBox()
        Me.grpCategory = New System.Windows.Forms.GroupBox()
        Me.optCat3 = New System.Windows.Forms.RadioButton()
        Me.optCat2 = New System.Windows.Forms.RadioButton()
        Me.optCat1 = New System.Windows.Forms.RadioButton()
        Me.grpSortType = New System.Windows.Forms.GroupBox()
        Me.optSort2 = New System.Windows.Forms.RadioButton()
        Me.optSort1 = New System.Windows.Forms.RadioButton()
        Me.grpDF = New System.Windows.Forms.GroupBox()
        Me.optDF3 = New System.Windows.Forms.RadioButton()
        Me.optDF2 = New System.Windows.Forms.RadioButton()
        Me.optDF1 = New System.Windows.Forms.RadioButton()
        Me.grpGV = New System.Windows.Forms.GroupBox()
        Me.optGV2 = New System.Windows.Forms.RadioButton()
        Me.optGV1 = New System.Windows.Forms.RadioButton()
        Me.FolderBrowserDlg = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpOrderNotification.SuspendLayout()
        CType(Me.numUnorderNotification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStandard.SuspendLayout()
        Me.grpImpExpType.SuspendLayout()
        Me.grpExp.SuspendLayout()
        Me.grpImp.SuspendLayout()
        Me.grpTNInfo.SuspendLayout()
        Me.grpImport.SuspendLayout()
        Me.grpEmail.SuspendLayout()
        CType(Me.numtxtUID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCurrency.SuspendLayout()
        Me.grpCategory.SuspendLayout()
        Me.grpSortType.SuspendLayout()
        Me.grpDF.SuspendLayout()
        Me.grpGV.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 600)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(524, 43)
        Me.Panel1.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.Transparent
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnOK.Location = New System.Drawing.Point(310, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(98, 30)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnClose.Location = New System.Drawing.Point(414, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(98, 30)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.grpOrderNotification)
        Me.Panel2.Controls.Add(Me.grpStandard)
        Me.Panel2.Controls.Add(Me.grpImpExpType)
        Me.Panel2.Controls.Add(Me.grpTNInfo)
        Me.Panel2.Controls.Add(Me.grpImport)
        Me.Panel2.Controls.Add(Me.grpEmail)
        Me.Panel2.Controls.Add(Me.GrpCurrency)
        Me.Panel2.Controls.Add(Me.grpCategory)
        Me.Panel2.Controls.Add(Me.grpSortType)
        Me.Panel2.Controls.Add(Me.grpDF)
        Me.Panel2.Controls.Add(Me.grpGV)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(524, 600)
        Me.Panel2.TabIndex = 3
        '
        'grpOrderNotification
        '
        Me.grpOrderNotification.Controls.Add(Me.numUnorderNotification)
        Me.grpOrderNotification.Controls.Add(Me.lblOrderNotification)
        Me.grpOrderNotification.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpOrderNotification.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpOrderNotification.ForeColor = System.Drawing.Color.Navy
        Me.grpOrderNotification.Location = New System.Drawing.Point(0, 555)
        Me.grpOrderNotification.Name = "grpOrderNotification"
        Me.grpOrderNotification.Size = New System.Drawing.Size(524, 44)
        Me.grpOrderNotification.TabIndex = 18
        Me.grpOrderNotification.TabStop = False
        Me.grpOrderNotification.Text = "Order Notification"
        '
        'numUnorderNotification
        '
        Me.numUnorderNotification.Location = New System.Drawing.Point(389, 16)
        Me.numUnorderNotification.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.numUnorderNotification.Name = "numUnorderNotification"
        Me.numUnorderNotification.Size = New System.Drawing.Size(54, 21)
        Me.numUnorderNotification.TabIndex = 8
        Me.numUnorderNotification.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOrderNotification
        '
        Me.lblOrderNotification.AutoSize = True
        Me.lblOrderNotification.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrderNotification.Location = New System.Drawing.Point(41, 19)
        Me.lblOrderNotification.Name = "lblOrderNotification"
        Me.lblOrderNotification.Size = New System.Drawing.Size(301, 15)
        Me.lblOrderNotification.TabIndex = 4
        Me.lblOrderNotification.Text = "Unordered notification days(0 is disable notification)"
        '
        'grpStandard
        '
        Me.grpStandard.Controls.Add(Me.optRule)
        Me.grpStandard.Controls.Add(Me.optStd)
        Me.grpStandard.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpStandard.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpStandard.ForeColor = System.Drawing.Color.Navy
        Me.grpStandard.Location = New System.Drawing.Point(0, 511)
        Me.grpStandard.Name = "grpStandard"
        Me.grpStandard.Size = New System.Drawing.Size(524, 44)
        Me.grpStandard.TabIndex = 17
        Me.grpStandard.TabStop = False
        Me.grpStandard.Text = "Standard Title"
        '
        'optRule
        '
        Me.optRule.AutoSize = True
        Me.optRule.ForeColor = System.Drawing.Color.Black
        Me.optRule.Location = New System.Drawing.Point(207, 18)
        Me.optRule.Name = "optRule"
        Me.optRule.Size = New System.Drawing.Size(50, 19)
        Me.optRule.TabIndex = 1
        Me.optRule.TabStop = True
        Me.optRule.Text = "Rule"
        Me.optRule.UseVisualStyleBackColor = True
        '
        'optStd
        '
        Me.optStd.AutoSize = True
        Me.optStd.ForeColor = System.Drawing.Color.Black
        Me.optStd.Location = New System.Drawing.Point(103, 18)
        Me.optStd.Name = "optStd"
        Me.optStd.Size = New System.Drawing.Size(77, 19)
        Me.optStd.TabIndex = 0
        Me.optStd.TabStop = True
        Me.optStd.Text = "Standard"
        Me.optStd.UseVisualStyleBackColor = True
        '
        'grpImpExpType
        '
        Me.grpImpExpType.Controls.Add(Me.grpExp)
        Me.grpImpExpType.Controls.Add(Me.grpImp)
        Me.grpImpExpType.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpImpExpType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpImpExpType.ForeColor = System.Drawing.Color.Navy
        Me.grpImpExpType.Location = New System.Drawing.Point(0, 449)
        Me.grpImpExpType.Name = "grpImpExpType"
        Me.grpImpExpType.Size = New System.Drawing.Size(524, 62)
        Me.grpImpExpType.TabIndex = 16
        Me.grpImpExpType.TabStop = False
        Me.grpImpExpType.Text = "Import/Export Type"
        '
        'grpExp
        '
        Me.grpExp.Controls.Add(Me.rbManual_E)
        Me.grpExp.Controls.Add(Me.rbAuto_E)
        Me.grpExp.Location = New System.Drawing.Point(326, 17)
        Me.grpExp.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.grpExp.Name = "grpExp"
        Me.grpExp.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.grpExp.Size = New System.Drawing.Size(190, 36)
        Me.grpExp.TabIndex = 12
        Me.grpExp.TabStop = False
        Me.grpExp.Text = "export"
        '
        'rbManual_E
        '
        Me.rbManual_E.AutoSize = True
        Me.rbManual_E.ForeColor = System.Drawing.Color.Black
        Me.rbManual_E.Location = New System.Drawing.Point(112, 13)
        Me.rbManual_E.Name = "rbManual_E"
        Me.rbManual_E.Size = New System.Drawing.Size(66, 19)
        Me.rbManual_E.TabIndex = 3
        Me.rbManual_E.TabStop = True
        Me.rbManual_E.Text = "Manual"
        Me.rbManual_E.UseVisualStyleBackColor = False
        '
        'rbAuto_E
        '
        Me.rbAuto_E.AutoSize = True
        Me.rbAuto_E.ForeColor = System.Drawing.Color.Black
        Me.rbAuto_E.Location = New System.Drawing.Point(49, 13)
        Me.rbAuto_E.Name = "rbAuto_E"
        Me.rbAuto_E.Size = New System.Drawing.Size(51, 19)
        Me.rbAuto_E.TabIndex = 2
        Me.rbAuto_E.TabStop = True
        Me.rbAuto_E.Text = "Auto"
        Me.rbAuto_E.UseVisualStyleBackColor = True
        '
        'grpImp
        '
        Me.grpImp.Controls.Add(Me.rbManual_I)
        Me.grpImp.Controls.Add(Me.rbAuto_I)
        Me.grpImp.Location = New System.Drawing.Point(133, 17)
        Me.grpImp.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.grpImp.Name = "grpImp"
        Me.grpImp.Padding = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.grpImp.Size = New System.Drawing.Size(190, 36)
        Me.grpImp.TabIndex = 11
        Me.grpImp.TabStop = False
        Me.grpImp.Text = "import"
        '
        'rbManual_I
        '
        Me.rbManual_I.AutoSize = True
        Me.rbManual_I.ForeColor = System.Drawing.Color.Black
        Me.rbManual_I.Location = New System.Drawing.Point(112, 13)
        Me.rbManual_I.Name = "rbManual_I"
        Me.rbManual_I.Size = New System.Drawing.Size(66, 19)
        Me.rbManual_I.TabIndex = 3
        Me.rbManual_I.TabStop = True
        Me.rbManual_I.Text = "Manual"
        Me.rbManual_I.UseVisualStyleBackColor = False
        '
        'rbAuto_I
        '
        Me.rbAuto_I.AutoSize = True
        Me.rbAuto_I.ForeColor = System.Drawing.Color.Black
        Me.rbAuto_I.Location = New System.Drawing.Point(49, 13)
        Me.rbAuto_I.Name = "rbAuto_I"
        Me.rbAuto_I.Size = New System.Drawing.Size(51, 19)
        Me.rbAuto_I.TabIndex = 2
        Me.rbAuto_I.TabStop = True
        Me.rbAuto_I.Text = "Auto"
        Me.rbAuto_I.UseVisualStyleBackColor = True
        '
        'grpTNInfo
        '
        Me.grpTNInfo.Controls.Add(Me.btnTNInfo)
        Me.grpTNInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpTNInfo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpTNInfo.ForeColor = System.Drawing.Color.Navy
        Me.grpTNInfo.Location = New System.Drawing.Point(0, 396)
        Me.grpTNInfo.Name = "grpTNInfo"
        Me.grpTNInfo.Size = New System.Drawing.Size(524, 53)
        Me.grpTNInfo.TabIndex = 14
        Me.grpTNInfo.TabStop = False
        Me.grpTNInfo.Text = "TradeNet Information"
        '
        'btnTNInfo
        '
        Me.btnTNInfo.BackColor = System.Drawing.Color.Transparent
        Me.btnTNInfo.ForeColor = System.Drawing.Color.Black
        Me.btnTNInfo.Location = New System.Drawing.Point(104, 19)
        Me.btnTNInfo.Name = "btnTNInfo"
        Me.btnTNInfo.Size = New System.Drawing.Size(108, 25)
        Me.btnTNInfo.TabIndex = 1
        Me.btnTNInfo.Text = "Setting"
        Me.btnTNInfo.UseVisualStyleBackColor = False
        '
        'grpImport
        '
        Me.grpImport.Controls.Add(Me.btnBrowsI)
        Me.grpImport.Controls.Add(Me.rbtnAUTOImp_2)
        Me.grpImport.Controls.Add(Me.rbtnAUTOImp_1)
        Me.grpImport.Controls.Add(Me.Label3)
        Me.grpImport.Controls.Add(Me.txtPath)
        Me.grpImport.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpImport.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpImport.ForeColor = System.Drawing.Color.Navy
        Me.grpImport.Location = New System.Drawing.Point(0, 321)
        Me.grpImport.Name = "grpImport"
        Me.grpImport.Size = New System.Drawing.Size(524, 75)
        Me.grpImport.TabIndex = 13
        Me.grpImport.TabStop = False
        Me.grpImport.Text = "Import"
        '
        'btnBrowsI
        '
        Me.btnBrowsI.BackColor = System.Drawing.Color.Transparent
        Me.btnBrowsI.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowsI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrowsI.Image = CType(resources.GetObject("btnBrowsI.Image"), System.Drawing.Image)
        Me.btnBrowsI.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowsI.Location = New System.Drawing.Point(434, 44)
        Me.btnBrowsI.Name = "btnBrowsI"
        Me.btnBrowsI.Size = New System.Drawing.Size(75, 25)
        Me.btnBrowsI.TabIndex = 10
        Me.btnBrowsI.Text = "Browse"
        Me.btnBrowsI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrowsI.UseVisualStyleBackColor = False
        '
        'rbtnAUTOImp_2
        '
        Me.rbtnAUTOImp_2.AutoSize = True
        Me.rbtnAUTOImp_2.ForeColor = System.Drawing.Color.Black
        Me.rbtnAUTOImp_2.Location = New System.Drawing.Point(178, 20)
        Me.rbtnAUTOImp_2.Name = "rbtnAUTOImp_2"
        Me.rbtnAUTOImp_2.Size = New System.Drawing.Size(51, 19)
        Me.rbtnAUTOImp_2.TabIndex = 9
        Me.rbtnAUTOImp_2.TabStop = True
        Me.rbtnAUTOImp_2.Text = "Auto"
        Me.rbtnAUTOImp_2.UseVisualStyleBackColor = True
        '
        'rbtnAUTOImp_1
        '
        Me.rbtnAUTOImp_1.AutoSize = True
        Me.rbtnAUTOImp_1.ForeColor = System.Drawing.Color.Black
        Me.rbtnAUTOImp_1.Location = New System.Drawing.Point(103, 20)
        Me.rbtnAUTOImp_1.Name = "rbtnAUTOImp_1"
        Me.rbtnAUTOImp_1.Size = New System.Drawing.Size(66, 19)
        Me.rbtnAUTOImp_1.TabIndex = 8
        Me.rbtnAUTOImp_1.TabStop = True
        Me.rbtnAUTOImp_1.Text = "Manual"
        Me.rbtnAUTOImp_1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(67, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Path"
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(103, 46)
        Me.txtPath.MaxLength = 1024
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(328, 21)
        Me.txtPath.TabIndex = 0
        '
        'grpEmail
        '
        Me.grpEmail.Controls.Add(Me.rbtnMailType2)
        Me.grpEmail.Controls.Add(Me.rbtnMailType1)
        Me.grpEmail.Controls.Add(Me.Label1)
        Me.grpEmail.Controls.Add(Me.numtxtUID)
        Me.grpEmail.Controls.Add(Me.btnEM)
        Me.grpEmail.Controls.Add(Me.chkEM)
        Me.grpEmail.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpEmail.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpEmail.ForeColor = System.Drawing.Color.Navy
        Me.grpEmail.Location = New System.Drawing.Point(0, 252)
        Me.grpEmail.Name = "grpEmail"
        Me.grpEmail.Size = New System.Drawing.Size(524, 69)
        Me.grpEmail.TabIndex = 12
        Me.grpEmail.TabStop = False
        Me.grpEmail.Text = "E-Mail Function"
        '
        'rbtnMailType2
        '
        Me.rbtnMailType2.AutoSize = True
        Me.rbtnMailType2.ForeColor = System.Drawing.Color.Black
        Me.rbtnMailType2.Location = New System.Drawing.Point(178, 42)
        Me.rbtnMailType2.Name = "rbtnMailType2"
        Me.rbtnMailType2.Size = New System.Drawing.Size(89, 19)
        Me.rbtnMailType2.TabIndex = 7
        Me.rbtnMailType2.TabStop = True
        Me.rbtnMailType2.Text = "Mail Server"
        Me.rbtnMailType2.UseVisualStyleBackColor = True
        '
        'rbtnMailType1
        '
        Me.rbtnMailType1.AutoSize = True
        Me.rbtnMailType1.ForeColor = System.Drawing.Color.Black
        Me.rbtnMailType1.Location = New System.Drawing.Point(103, 42)
        Me.rbtnMailType1.Name = "rbtnMailType1"
        Me.rbtnMailType1.Size = New System.Drawing.Size(69, 19)
        Me.rbtnMailType1.TabIndex = 6
        Me.rbtnMailType1.TabStop = True
        Me.rbtnMailType1.Text = "Outlook"
        Me.rbtnMailType1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(255, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "User No.:"
        '
        'numtxtUID
        '
        Me.numtxtUID.Location = New System.Drawing.Point(314, 15)
        Me.numtxtUID.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.numtxtUID.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numtxtUID.Name = "numtxtUID"
        Me.numtxtUID.Size = New System.Drawing.Size(54, 21)
        Me.numtxtUID.TabIndex = 4
        Me.numtxtUID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numtxtUID.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnEM
        '
        Me.btnEM.BackColor = System.Drawing.Color.Transparent
        Me.btnEM.Enabled = False
        Me.btnEM.ForeColor = System.Drawing.Color.Black
        Me.btnEM.Location = New System.Drawing.Point(389, 13)
        Me.btnEM.Name = "btnEM"
        Me.btnEM.Size = New System.Drawing.Size(108, 25)
        Me.btnEM.TabIndex = 1
        Me.btnEM.Text = "Setting"
        Me.btnEM.UseVisualStyleBackColor = False
        '
        'chkEM
        '
        Me.chkEM.AutoSize = True
        Me.chkEM.ForeColor = System.Drawing.Color.Black
        Me.chkEM.Location = New System.Drawing.Point(103, 17)
        Me.chkEM.Name = "chkEM"
        Me.chkEM.Size = New System.Drawing.Size(126, 19)
        Me.chkEM.TabIndex = 0
        Me.chkEM.Text = "Use This Function"
        Me.chkEM.UseVisualStyleBackColor = True
        '
        'GrpCurrency
        '
        Me.GrpCurrency.Controls.Add(Me.lblFormat)
        Me.GrpCurrency.Controls.Add(Me.lblCurrency)
        Me.GrpCurrency.Controls.Add(Me.cmbCFormat)
        Me.GrpCurrency.Controls.Add(Me.txtCurrency)
        Me.GrpCurrency.Dock = System.Windows.Forms.DockStyle.Top
        Me.GrpCurrency.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GrpCurrency.ForeColor = System.Drawing.Color.Navy
        Me.GrpCurrency.Location = New System.Drawing.Point(0, 201)
        Me.GrpCurrency.Name = "GrpCurrency"
        Me.GrpCurrency.Size = New System.Drawing.Size(524, 51)
        Me.GrpCurrency.TabIndex = 10
        Me.GrpCurrency.TabStop = False
        Me.GrpCurrency.Text = "Currency"
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFormat.Location = New System.Drawing.Point(193, 23)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(47, 15)
        Me.lblFormat.TabIndex = 3
        Me.lblFormat.Text = "Format"
        '
        'lblCurrency
        '
        Me.lblCurrency.AutoSize = True
        Me.lblCurrency.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrency.Location = New System.Drawing.Point(41, 23)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(59, 15)
        Me.lblCurrency.TabIndex = 2
        Me.lblCurrency.Text = "Currency"
        '
        'cmbCFormat
        '
        Me.cmbCFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCFormat.FormattingEnabled = True
        Me.cmbCFormat.Location = New System.Drawing.Point(243, 20)
        Me.cmbCFormat.Name = "cmbCFormat"
        Me.cmbCFormat.Size = New System.Drawing.Size(147, 23)
        Me.cmbCFormat.TabIndex = 1
        '
        'txtCurrency
        '
        Me.txtCurrency.Location = New System.Drawing.Point(103, 20)
        Me.txtCurrency.MaxLength = 3
        Me.txtCurrency.Name = "txtCurrency"
        Me.txtCurrency.Size = New System.Drawing.Size(59, 21)
        Me.txtCurrency.TabIndex = 0
        '
        'grpCategory
        '
        Me.grpCategory.Controls.Add(Me.optCat3)
        Me.grpCategory.Controls.Add(Me.optCat2)
        Me.grpCategory.Controls.Add(Me.optCat1)
        Me.grpCategory.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpCategory.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpCategory.ForeColor = System.Drawing.Color.Navy
        Me.grpCategory.Location = New System.Drawing.Point(0, 157)
        Me.grpCategory.Name = "grpCategory"
        Me.grpCategory.Size = New System.Drawing.Size(524, 44)
        Me.grpCategory.TabIndex = 9
        Me.grpCategory.TabStop = False
        Me.grpCategory.Text = "Category Title"
        '
        'optCat3
        '
        Me.optCat3.AutoSize = True
        Me.optCat3.ForeColor = System.Drawing.Color.Black
        Me.optCat3.Location = New System.Drawing.Point(313, 18)
        Me.optCat3.Name = "optCat3"
        Me.optCat3.Size = New System.Drawing.Size(58, 19)
        Me.optCat3.TabIndex = 2
        Me.optCat3.TabStop = True
        Me.optCat3.Text = "TMSA"
        Me.optCat3.UseVisualStyleBackColor = True
        '
        'optCat2
        '
        Me.optCat2.AutoSize = True
        Me.optCat2.ForeColor = System.Drawing.Color.Black
        Me.optCat2.Location = New System.Drawing.Point(207, 18)
        Me.optCat2.Name = "optCat2"
        Me.optCat2.Size = New System.Drawing.Size(51, 19)
        Me.optCat2.TabIndex = 1
        Me.optCat2.TabStop = True
        Me.optCat2.Text = "SMS"
        Me.optCat2.UseVisualStyleBackColor = True
        '
        'optCat1
        '
        Me.optCat1.AutoSize = True
        Me.optCat1.ForeColor = System.Drawing.Color.Black
        Me.optCat1.Location = New System.Drawing.Point(103, 18)
        Me.optCat1.Name = "optCat1"
        Me.optCat1.Size = New System.Drawing.Size(54, 19)
        Me.optCat1.TabIndex = 0
        Me.optCat1.TabStop = True
        Me.optCat1.Text = "TYPE"
        Me.optCat1.UseVisualStyleBackColor = True
        '
        'grpSortType
        '
        Me.grpSortType.Controls.Add(Me.optSort2)
        Me.grpSortType.Controls.Add(Me.optSort1)
        Me.grpSortType.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpSortType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpSortType.ForeColor = System.Drawing.Color.Navy
        Me.grpSortType.Location = New System.Drawing.Point(0, 88)
        Me.grpSortType.Name = "grpSortType"
        Me.grpSortType.Size = New System.Drawing.Size(524, 69)
        Me.grpSortType.TabIndex = 6
        Me.grpSortType.TabStop = False
        Me.grpSortType.Text = "Sort Type"
        '
        'optSort2
        '
        Me.optSort2.AutoSize = True
        Me.optSort2.ForeColor = System.Drawing.Color.Black
        Me.optSort2.Location = New System.Drawing.Point(103, 43)
        Me.optSort2.Name = "optSort2"
        Me.optSort2.Size = New System.Drawing.Size(277, 19)
        Me.optSort2.TabIndex = 1
        Me.optSort2.TabStop = True
        Me.optSort2.Text = "Item Code >> Equipment Code >> Parts Code"
        Me.optSort2.UseVisualStyleBackColor = True
        '
        'optSort1
        '
        Me.optSort1.AutoSize = True
        Me.optSort1.ForeColor = System.Drawing.Color.Black
        Me.optSort1.Location = New System.Drawing.Point(103, 18)
        Me.optSort1.Name = "optSort1"
        Me.optSort1.Size = New System.Drawing.Size(200, 19)
        Me.optSort1.TabIndex = 0
        Me.optSort1.TabStop = True
        Me.optSort1.Text = "Equipment Code >> Parts Code"
        Me.optSort1.UseVisualStyleBackColor = True
        '
        'grpDF
        '
        Me.grpDF.Controls.Add(Me.optDF3)
        Me.grpDF.Controls.Add(Me.optDF2)
        Me.grpDF.Controls.Add(Me.optDF1)
        Me.grpDF.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpDF.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpDF.ForeColor = System.Drawing.Color.Navy
        Me.grpDF.Location = New System.Drawing.Point(0, 44)
        Me.grpDF.Name = "grpDF"
        Me.grpDF.Size = New System.Drawing.Size(524, 44)
        Me.grpDF.TabIndex = 5
        Me.grpDF.TabStop = False
        Me.grpDF.Text = "Date Format"
        '
        'optDF3
        '
        Me.optDF3.AutoSize = True
        Me.optDF3.ForeColor = System.Drawing.Color.Black
        Me.optDF3.Location = New System.Drawing.Point(313, 18)
        Me.optDF3.Name = "optDF3"
        Me.optDF3.Size = New System.Drawing.Size(95, 19)
        Me.optDF3.TabIndex = 2
        Me.optDF3.TabStop = True
        Me.optDF3.Text = "YYYY/MM/DD"
        Me.optDF3.UseVisualStyleBackColor = True
        '
        'optDF2
        '
        Me.optDF2.AutoSize = True
        Me.optDF2.ForeColor = System.Drawing.Color.Black
        Me.optDF2.Location = New System.Drawing.Point(207, 18)
        Me.optDF2.Name = "optDF2"
        Me.optDF2.Size = New System.Drawing.Size(95, 19)
        Me.optDF2.TabIndex = 1
        Me.optDF2.TabStop = True
        Me.optDF2.Text = "MM/DD/YYYY"
        Me.optDF2.UseVisualStyleBackColor = True
        '
        'optDF1
        '
        Me.optDF1.AutoSize = True
        Me.optDF1.ForeColor = System.Drawing.Color.Black
        Me.optDF1.Location = New System.Drawing.Point(103, 18)
        Me.optDF1.Name = "optDF1"
        Me.optDF1.Size = New System.Drawing.Size(95, 19)
        Me.optDF1.TabIndex = 0
        Me.optDF1.TabStop = True
        Me.optDF1.Text = "DD/MM/YYYY"
        Me.optDF1.UseVisualStyleBackColor = True
        '
        'grpGV
        '
        Me.grpGV.Controls.Add(Me.optGV2)
        Me.grpGV.Controls.Add(Me.optGV1)
        Me.grpGV.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpGV.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpGV.ForeColor = System.Drawing.Color.Navy
        Me.grpGV.Location = New System.Drawing.Point(0, 0)
        Me.grpGV.Name = "grpGV"
        Me.grpGV.Size = New System.Drawing.Size(524, 44)
        Me.grpGV.TabIndex = 1
        Me.grpGV.TabStop = False
        Me.grpGV.Text = "Guidance View"
        '
        'optGV2
        '
        Me.optGV2.AutoSize = True
        Me.optGV2.ForeColor = System.Drawing.Color.Black
        Me.optGV2.Location = New System.Drawing.Point(207, 18)
        Me.optGV2.Name = "optGV2"
        Me.optGV2.Size = New System.Drawing.Size(86, 19)
        Me.optGV2.TabIndex = 1
        Me.optGV2.TabStop = True
        Me.optGV2.Text = "Auto Close"
        Me.optGV2.UseVisualStyleBackColor = True
        '
        'optGV1
        '
        Me.optGV1.AutoSize = True
        Me.optGV1.ForeColor = System.Drawing.Color.Black
        Me.optGV1.Location = New System.Drawing.Point(103, 18)
        Me.optGV1.Name = "optGV1"
        Me.optGV1.Size = New System.Drawing.Size(66, 19)
        Me.optGV1.TabIndex = 0
        Me.optGV1.TabStop = True
        Me.optGV1.Text = "Display"
        Me.optGV1.UseVisualStyleBackColor = True
        '
        'dlgOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(524, 643)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgOption"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Controls"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.grpOrderNotification.ResumeLayout(False)
        Me.grpOrderNotification.PerformLayout()
        CType(Me.numUnorderNotification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStandard.ResumeLayout(False)
        Me.grpStandard.PerformLayout()
        Me.grpImpExpType.ResumeLayout(False)
        Me.grpExp.ResumeLayout(False)
        Me.grpExp.PerformLayout()
        Me.grpImp.ResumeLayout(False)
        Me.grpImp.PerformLayout()
        Me.grpTNInfo.ResumeLayout(False)
        Me.grpImport.ResumeLayout(False)
        Me.grpImport.PerformLayout()
        Me.grpEmail.ResumeLayout(False)
        Me.grpEmail.PerformLayout()
        CType(Me.numtxtUID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCurrency.ResumeLayout(False)
        Me.GrpCurrency.PerformLayout()
        Me.grpCategory.ResumeLayout(False)
        Me.grpCategory.PerformLayout()
        Me.grpSortType.ResumeLayout(False)
        Me.grpSortType.PerformLayout()
        Me.grpDF.ResumeLayout(False)
        Me.grpDF.PerformLayout()
        Me.grpGV.ResumeLayout(False)
        Me.grpGV.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents grpCategory As System.Windows.Forms.GroupBox
    Friend WithEvents optCat2 As System.Windows.Forms.RadioButton
    Friend WithEvents optCat1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpSortType As System.Windows.Forms.GroupBox
    Friend WithEvents optSort2 As System.Windows.Forms.RadioButton
    Friend WithEvents optSort1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpDF As System.Windows.Forms.GroupBox
    Friend WithEvents optDF3 As System.Windows.Forms.RadioButton
    Friend WithEvents optDF2 As System.Windows.Forms.RadioButton
    Friend WithEvents optDF1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpGV As System.Windows.Forms.GroupBox
    Friend WithEvents optGV2 As System.Windows.Forms.RadioButton
    Friend WithEvents optGV1 As System.Windows.Forms.RadioButton
    Friend WithEvents optCat3 As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents GrpCurrency As GroupBox
    Friend WithEvents lblFormat As Label
    Friend WithEvents lblCurrency As Label
    Friend WithEvents cmbCFormat As ComboBox
    Friend WithEvents txtCurrency As TextBox
    Friend WithEvents grpEmail As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numtxtUID As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnEM As System.Windows.Forms.Button
    Friend WithEvents chkEM As System.Windows.Forms.CheckBox
    Friend WithEvents rbtnMailType2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnMailType1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpImport As GroupBox
    Friend WithEvents rbtnAUTOImp_2 As RadioButton
    Friend WithEvents rbtnAUTOImp_1 As RadioButton
    Friend WithEvents Label3 As Label
    Friend WithEvents txtPath As TextBox
    Friend WithEvents btnBrowsI As Button
    Friend WithEvents FolderBrowserDlg As FolderBrowserDialog
    Friend WithEvents grpTNInfo As GroupBox
    Friend WithEvents btnTNInfo As Button
    Friend WithEvents grpImpExpType As GroupBox
    Friend WithEvents grpExp As GroupBox
    Friend WithEvents rbManual_E As RadioButton
    Friend WithEvents rbAuto_E As RadioButton
    Friend WithEvents grpImp As GroupBox
    Friend WithEvents rbManual_I As RadioButton
    Friend WithEvents rbAuto_I As RadioButton
    Friend WithEvents grpStandard As GroupBox
    Friend WithEvents optRule As RadioButton
    Friend WithEvents optStd As RadioButton
    Friend WithEvents grpOrderNotification As GroupBox
    Friend WithEvents lblOrderNotification As Label
    Friend WithEvents numUnorderNotification As NumericUpDown
End Class
