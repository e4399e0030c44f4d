<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_TIFOption
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナーで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents CancelCmd As System.Windows.Forms.Button
	Public WithEvents OkCmd As System.Windows.Forms.Button
	Friend WithEvents OP_8 As System.Windows.Forms.RadioButton
	Friend WithEvents OP_5 As System.Windows.Forms.RadioButton
	Friend WithEvents OP_6 As System.Windows.Forms.RadioButton
	Friend WithEvents OP_7 As System.Windows.Forms.RadioButton
	Friend WithEvents F_STEP As System.Windows.Forms.GroupBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Frame8 As System.Windows.Forms.GroupBox
	Friend WithEvents OBStep2 As System.Windows.Forms.RadioButton
	Friend WithEvents OBStep1 As System.Windows.Forms.RadioButton
	Public WithEvents CKStep As System.Windows.Forms.CheckBox
	Public WithEvents CkStep2 As System.Windows.Forms.CheckBox
	Public WithEvents CkStep3 As System.Windows.Forms.CheckBox
	Friend WithEvents Cb_StepV As System.Windows.Forms.ComboBox
	Public WithEvents CkStep1 As System.Windows.Forms.CheckBox
	Friend WithEvents F_EDRAW3 As System.Windows.Forms.GroupBox
	Friend WithEvents eDrawOpt2 As System.Windows.Forms.RadioButton
	Friend WithEvents eDrawOpt1 As System.Windows.Forms.RadioButton
	Public WithEvents eDrawCk34 As System.Windows.Forms.CheckBox
	Public WithEvents eDrawCk33 As System.Windows.Forms.CheckBox
	Public WithEvents eDrawCk32 As System.Windows.Forms.CheckBox
	Public WithEvents eDrawCk31 As System.Windows.Forms.CheckBox
	Friend WithEvents F_PARA As System.Windows.Forms.GroupBox
	Public WithEvents PARACK As System.Windows.Forms.CheckBox
	Public WithEvents ParaVerC As System.Windows.Forms.ComboBox
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Frame7 As System.Windows.Forms.GroupBox
	Public WithEvents Ch_Mono As System.Windows.Forms.CheckBox
	Public WithEvents Ch_Flat As System.Windows.Forms.CheckBox
	Public WithEvents Ch_3DEX As System.Windows.Forms.CheckBox
	Public WithEvents Cmb_Surface As System.Windows.Forms.ComboBox
	Public WithEvents Ch_SkEX As System.Windows.Forms.CheckBox
	Public WithEvents Ch_Trim As System.Windows.Forms.CheckBox
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents Ch_Wire As System.Windows.Forms.CheckBox
	Public WithEvents Ch_Solid As System.Windows.Forms.CheckBox
	Public WithEvents Cmb_Solid As System.Windows.Forms.ComboBox
	Public WithEvents Cmb_Wire As System.Windows.Forms.ComboBox
	Friend WithEvents F_IGES As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents RB_CF2 As System.Windows.Forms.RadioButton
	Friend WithEvents RB_CF1 As System.Windows.Forms.RadioButton
	Public WithEvents CkStep4 As System.Windows.Forms.CheckBox
	Public WithEvents eDrawCk35 As System.Windows.Forms.CheckBox
	Public WithEvents Ch_Spl As System.Windows.Forms.CheckBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.OP_5 = New System.Windows.Forms.RadioButton()
        Me.OP_6 = New System.Windows.Forms.RadioButton()
        Me.OP_7 = New System.Windows.Forms.RadioButton()
        Me.OP_8 = New System.Windows.Forms.RadioButton()
        Me.CancelCmd = New System.Windows.Forms.Button()
        Me.OkCmd = New System.Windows.Forms.Button()
        Me.F_STEP = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.OBStep2 = New System.Windows.Forms.RadioButton()
        Me.OBStep1 = New System.Windows.Forms.RadioButton()
        Me.CKStep = New System.Windows.Forms.CheckBox()
        Me.CkStep2 = New System.Windows.Forms.CheckBox()
        Me.CkStep4 = New System.Windows.Forms.CheckBox()
        Me.CkStep3 = New System.Windows.Forms.CheckBox()
        Me.Cb_StepV = New System.Windows.Forms.ComboBox()
        Me.CkStep1 = New System.Windows.Forms.CheckBox()
        Me.F_EDRAW3 = New System.Windows.Forms.GroupBox()
        Me.eDrawCk35 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RB_CF2 = New System.Windows.Forms.RadioButton()
        Me.RB_CF1 = New System.Windows.Forms.RadioButton()
        Me.eDrawOpt2 = New System.Windows.Forms.RadioButton()
        Me.eDrawOpt1 = New System.Windows.Forms.RadioButton()
        Me.eDrawCk34 = New System.Windows.Forms.CheckBox()
        Me.eDrawCk33 = New System.Windows.Forms.CheckBox()
        Me.eDrawCk32 = New System.Windows.Forms.CheckBox()
        Me.eDrawCk31 = New System.Windows.Forms.CheckBox()
        Me.F_PARA = New System.Windows.Forms.GroupBox()
        Me.PARACK = New System.Windows.Forms.CheckBox()
        Me.ParaVerC = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Ch_Mono = New System.Windows.Forms.CheckBox()
        Me.Ch_Flat = New System.Windows.Forms.CheckBox()
        Me.Ch_3DEX = New System.Windows.Forms.CheckBox()
        Me.Cmb_Surface = New System.Windows.Forms.ComboBox()
        Me.Ch_SkEX = New System.Windows.Forms.CheckBox()
        Me.Ch_Trim = New System.Windows.Forms.CheckBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Ch_Wire = New System.Windows.Forms.CheckBox()
        Me.Ch_Solid = New System.Windows.Forms.CheckBox()
        Me.Cmb_Solid = New System.Windows.Forms.ComboBox()
        Me.Cmb_Wire = New System.Windows.Forms.ComboBox()
        Me.F_IGES = New System.Windows.Forms.GroupBox()
        Me.Ch_Spl = New System.Windows.Forms.CheckBox()
        Me.Frame2.SuspendLayout()
        Me.F_STEP.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.F_EDRAW3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.F_PARA.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.F_IGES.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.OP_5)
        Me.Frame2.Controls.Add(Me.OP_6)
        Me.Frame2.Controls.Add(Me.OP_7)
        Me.Frame2.Controls.Add(Me.OP_8)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(40, 15)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(4)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(480, 50)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "変換形式"
        '
        'OP_5
        '
        Me.OP_5.AutoSize = True
        Me.OP_5.Location = New System.Drawing.Point(21, 20)
        Me.OP_5.Margin = New System.Windows.Forms.Padding(4)
        Me.OP_5.Name = "OP_5"
        Me.OP_5.Size = New System.Drawing.Size(59, 19)
        Me.OP_5.TabIndex = 15
        Me.OP_5.TabStop = True
        Me.OP_5.Text = "IGES"
        Me.OP_5.UseVisualStyleBackColor = True
        '
        'OP_6
        '
        Me.OP_6.AutoSize = True
        Me.OP_6.Location = New System.Drawing.Point(105, 20)
        Me.OP_6.Margin = New System.Windows.Forms.Padding(4)
        Me.OP_6.Name = "OP_6"
        Me.OP_6.Size = New System.Drawing.Size(121, 19)
        Me.OP_6.TabIndex = 16
        Me.OP_6.TabStop = True
        Me.OP_6.Text = "eDrawings(3D)"
        Me.OP_6.UseVisualStyleBackColor = True
        '
        'OP_7
        '
        Me.OP_7.AutoSize = True
        Me.OP_7.Location = New System.Drawing.Point(259, 20)
        Me.OP_7.Margin = New System.Windows.Forms.Padding(4)
        Me.OP_7.Name = "OP_7"
        Me.OP_7.Size = New System.Drawing.Size(84, 19)
        Me.OP_7.TabIndex = 17
        Me.OP_7.TabStop = True
        Me.OP_7.Text = "Parasolid"
        Me.OP_7.UseVisualStyleBackColor = True
        '
        'OP_8
        '
        Me.OP_8.AutoSize = True
        Me.OP_8.Location = New System.Drawing.Point(376, 20)
        Me.OP_8.Margin = New System.Windows.Forms.Padding(4)
        Me.OP_8.Name = "OP_8"
        Me.OP_8.Size = New System.Drawing.Size(63, 19)
        Me.OP_8.TabIndex = 18
        Me.OP_8.TabStop = True
        Me.OP_8.Text = "STEP"
        Me.OP_8.UseVisualStyleBackColor = True
        '
        'CancelCmd
        '
        Me.CancelCmd.BackColor = System.Drawing.SystemColors.Control
        Me.CancelCmd.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelCmd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelCmd.Location = New System.Drawing.Point(339, 508)
        Me.CancelCmd.Margin = New System.Windows.Forms.Padding(4)
        Me.CancelCmd.Name = "CancelCmd"
        Me.CancelCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelCmd.Size = New System.Drawing.Size(107, 34)
        Me.CancelCmd.TabIndex = 4
        Me.CancelCmd.Text = "キャンセル"
        Me.CancelCmd.UseVisualStyleBackColor = False
        '
        'OkCmd
        '
        Me.OkCmd.BackColor = System.Drawing.SystemColors.Control
        Me.OkCmd.Cursor = System.Windows.Forms.Cursors.Default
        Me.OkCmd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkCmd.Location = New System.Drawing.Point(103, 508)
        Me.OkCmd.Margin = New System.Windows.Forms.Padding(4)
        Me.OkCmd.Name = "OkCmd"
        Me.OkCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OkCmd.Size = New System.Drawing.Size(107, 34)
        Me.OkCmd.TabIndex = 3
        Me.OkCmd.Text = "OK"
        Me.OkCmd.UseVisualStyleBackColor = False
        '
        'F_STEP
        '
        Me.F_STEP.AutoSize = True
        Me.F_STEP.Controls.Add(Me.Label5)
        Me.F_STEP.Controls.Add(Me.Frame8)
        Me.F_STEP.Controls.Add(Me.CkStep2)
        Me.F_STEP.Controls.Add(Me.CkStep4)
        Me.F_STEP.Controls.Add(Me.CkStep3)
        Me.F_STEP.Controls.Add(Me.Cb_StepV)
        Me.F_STEP.Controls.Add(Me.CkStep1)
        Me.F_STEP.Location = New System.Drawing.Point(40, 75)
        Me.F_STEP.Margin = New System.Windows.Forms.Padding(4)
        Me.F_STEP.Name = "F_STEP"
        Me.F_STEP.Padding = New System.Windows.Forms.Padding(4)
        Me.F_STEP.Size = New System.Drawing.Size(480, 412)
        Me.F_STEP.TabIndex = 81
        Me.F_STEP.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 25)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 15)
        Me.Label5.TabIndex = 82
        Me.Label5.Text = "バージョン"
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.OBStep2)
        Me.Frame8.Controls.Add(Me.OBStep1)
        Me.Frame8.Controls.Add(Me.CKStep)
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(20, 71)
        Me.Frame8.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(4)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(440, 141)
        Me.Frame8.TabIndex = 81
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "次のﾌｫｰﾏｯﾄで出力"
        '
        'OBStep2
        '
        Me.OBStep2.AutoSize = True
        Me.OBStep2.Location = New System.Drawing.Point(21, 61)
        Me.OBStep2.Margin = New System.Windows.Forms.Padding(4)
        Me.OBStep2.Name = "OBStep2"
        Me.OBStep2.Size = New System.Drawing.Size(91, 19)
        Me.OBStep2.TabIndex = 1
        Me.OBStep2.TabStop = True
        Me.OBStep2.Text = "ﾜｲﾔﾌﾚｰﾑ"
        Me.OBStep2.UseVisualStyleBackColor = True
        '
        'OBStep1
        '
        Me.OBStep1.AutoSize = True
        Me.OBStep1.Location = New System.Drawing.Point(21, 25)
        Me.OBStep1.Margin = New System.Windows.Forms.Padding(4)
        Me.OBStep1.Name = "OBStep1"
        Me.OBStep1.Size = New System.Drawing.Size(202, 19)
        Me.OBStep1.TabIndex = 0
        Me.OBStep1.TabStop = True
        Me.OBStep1.Text = "ソリッド／サーフェースジオメトリ"
        Me.OBStep1.UseVisualStyleBackColor = True
        '
        'CKStep
        '
        Me.CKStep.BackColor = System.Drawing.SystemColors.Control
        Me.CKStep.Cursor = System.Windows.Forms.Cursors.Default
        Me.CKStep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CKStep.Location = New System.Drawing.Point(64, 90)
        Me.CKStep.Margin = New System.Windows.Forms.Padding(4)
        Me.CKStep.Name = "CKStep"
        Me.CKStep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CKStep.Size = New System.Drawing.Size(268, 31)
        Me.CKStep.TabIndex = 2
        Me.CKStep.Text = "スケッチエンティティのエクスポート"
        Me.CKStep.UseVisualStyleBackColor = False
        '
        'CkStep2
        '
        Me.CkStep2.BackColor = System.Drawing.SystemColors.Control
        Me.CkStep2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkStep2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkStep2.Location = New System.Drawing.Point(33, 249)
        Me.CkStep2.Margin = New System.Windows.Forms.Padding(4)
        Me.CkStep2.Name = "CkStep2"
        Me.CkStep2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkStep2.Size = New System.Drawing.Size(268, 31)
        Me.CkStep2.TabIndex = 85
        Me.CkStep2.Text = "面/ｴｯｼﾞﾌﾟﾛﾊﾟﾃｨのｴｸｽﾎﾟｰﾄ"
        Me.CkStep2.UseVisualStyleBackColor = False
        '
        'CkStep4
        '
        Me.CkStep4.BackColor = System.Drawing.SystemColors.Control
        Me.CkStep4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkStep4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkStep4.Location = New System.Drawing.Point(33, 304)
        Me.CkStep4.Margin = New System.Windows.Forms.Padding(4)
        Me.CkStep4.Name = "CkStep4"
        Me.CkStep4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkStep4.Size = New System.Drawing.Size(268, 31)
        Me.CkStep4.TabIndex = 86
        Me.CkStep4.Text = "3Dｶｰﾌﾞﾌｨｰﾁｬｰのｴｸｽﾎﾟｰﾄ"
        Me.CkStep4.UseVisualStyleBackColor = False
        '
        'CkStep3
        '
        Me.CkStep3.BackColor = System.Drawing.SystemColors.Control
        Me.CkStep3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkStep3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkStep3.Location = New System.Drawing.Point(33, 276)
        Me.CkStep3.Margin = New System.Windows.Forms.Padding(4)
        Me.CkStep3.Name = "CkStep3"
        Me.CkStep3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkStep3.Size = New System.Drawing.Size(268, 31)
        Me.CkStep3.TabIndex = 86
        Me.CkStep3.Text = "周期面の分割"
        Me.CkStep3.UseVisualStyleBackColor = False
        '
        'Cb_StepV
        '
        Me.Cb_StepV.FormattingEnabled = True
        Me.Cb_StepV.Location = New System.Drawing.Point(115, 21)
        Me.Cb_StepV.Margin = New System.Windows.Forms.Padding(4)
        Me.Cb_StepV.Name = "Cb_StepV"
        Me.Cb_StepV.Size = New System.Drawing.Size(111, 23)
        Me.Cb_StepV.TabIndex = 83
        '
        'CkStep1
        '
        Me.CkStep1.BackColor = System.Drawing.SystemColors.Control
        Me.CkStep1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkStep1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkStep1.Location = New System.Drawing.Point(33, 220)
        Me.CkStep1.Margin = New System.Windows.Forms.Padding(4)
        Me.CkStep1.Name = "CkStep1"
        Me.CkStep1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkStep1.Size = New System.Drawing.Size(268, 31)
        Me.CkStep1.TabIndex = 84
        Me.CkStep1.Text = "STEPｺﾝﾌｨｷﾞｭﾚｰｼｮﾝﾃﾞｰﾀの設定"
        Me.CkStep1.UseVisualStyleBackColor = False
        '
        'F_EDRAW3
        '
        Me.F_EDRAW3.Controls.Add(Me.eDrawCk35)
        Me.F_EDRAW3.Controls.Add(Me.GroupBox1)
        Me.F_EDRAW3.Controls.Add(Me.eDrawOpt2)
        Me.F_EDRAW3.Controls.Add(Me.eDrawOpt1)
        Me.F_EDRAW3.Controls.Add(Me.eDrawCk34)
        Me.F_EDRAW3.Controls.Add(Me.eDrawCk33)
        Me.F_EDRAW3.Controls.Add(Me.eDrawCk32)
        Me.F_EDRAW3.Controls.Add(Me.eDrawCk31)
        Me.F_EDRAW3.Location = New System.Drawing.Point(635, 584)
        Me.F_EDRAW3.Margin = New System.Windows.Forms.Padding(4)
        Me.F_EDRAW3.Name = "F_EDRAW3"
        Me.F_EDRAW3.Padding = New System.Windows.Forms.Padding(4)
        Me.F_EDRAW3.Size = New System.Drawing.Size(480, 412)
        Me.F_EDRAW3.TabIndex = 83
        Me.F_EDRAW3.TabStop = False
        '
        'eDrawCk35
        '
        Me.eDrawCk35.AutoSize = True
        Me.eDrawCk35.Location = New System.Drawing.Point(61, 267)
        Me.eDrawCk35.Name = "eDrawCk35"
        Me.eDrawCk35.Size = New System.Drawing.Size(365, 19)
        Me.eDrawCk35.TabIndex = 76
        Me.eDrawCk35.Text = "もし結果が古いなら、ﾓｰｼｮﾝｽﾀﾃﾞｨを再計算してください。"
        Me.eDrawCk35.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_CF2)
        Me.GroupBox1.Controls.Add(Me.RB_CF1)
        Me.GroupBox1.Location = New System.Drawing.Point(32, 309)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(407, 81)
        Me.GroupBox1.TabIndex = 77
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "コンフィギュレーション"
        '
        'RB_CF2
        '
        Me.RB_CF2.AutoSize = True
        Me.RB_CF2.Location = New System.Drawing.Point(29, 50)
        Me.RB_CF2.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_CF2.Name = "RB_CF2"
        Me.RB_CF2.Size = New System.Drawing.Size(158, 19)
        Me.RB_CF2.TabIndex = 1
        Me.RB_CF2.Text = "全コンフィギュレーション"
        Me.RB_CF2.UseVisualStyleBackColor = True
        '
        'RB_CF1
        '
        Me.RB_CF1.AutoSize = True
        Me.RB_CF1.Checked = True
        Me.RB_CF1.Location = New System.Drawing.Point(29, 22)
        Me.RB_CF1.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_CF1.Name = "RB_CF1"
        Me.RB_CF1.Size = New System.Drawing.Size(194, 19)
        Me.RB_CF1.TabIndex = 0
        Me.RB_CF1.TabStop = True
        Me.RB_CF1.Text = "アクティブコンフィギュレーション"
        Me.RB_CF1.UseVisualStyleBackColor = True
        '
        'eDrawOpt2
        '
        Me.eDrawOpt2.AutoSize = True
        Me.eDrawOpt2.Location = New System.Drawing.Point(61, 241)
        Me.eDrawOpt2.Margin = New System.Windows.Forms.Padding(4)
        Me.eDrawOpt2.Name = "eDrawOpt2"
        Me.eDrawOpt2.Size = New System.Drawing.Size(340, 19)
        Me.eDrawOpt2.TabIndex = 75
        Me.eDrawOpt2.TabStop = True
        Me.eDrawOpt2.Text = "最後に計算されたｺﾝﾌｨｷﾞｭﾚｰｼｮﾝだけを保存します。"
        Me.eDrawOpt2.UseVisualStyleBackColor = True
        '
        'eDrawOpt1
        '
        Me.eDrawOpt1.AutoSize = True
        Me.eDrawOpt1.Location = New System.Drawing.Point(61, 206)
        Me.eDrawOpt1.Margin = New System.Windows.Forms.Padding(4)
        Me.eDrawOpt1.Name = "eDrawOpt1"
        Me.eDrawOpt1.Size = New System.Drawing.Size(366, 19)
        Me.eDrawOpt1.TabIndex = 74
        Me.eDrawOpt1.TabStop = True
        Me.eDrawOpt1.Text = "すべてのｺﾝﾌｨｷﾞｭﾚｰｼｮﾝの各ﾓｰｼｮﾝｽﾀﾃﾞｨを保存します。"
        Me.eDrawOpt1.UseVisualStyleBackColor = True
        '
        'eDrawCk34
        '
        Me.eDrawCk34.BackColor = System.Drawing.SystemColors.Control
        Me.eDrawCk34.Cursor = System.Windows.Forms.Cursors.Default
        Me.eDrawCk34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.eDrawCk34.Location = New System.Drawing.Point(32, 160)
        Me.eDrawCk34.Margin = New System.Windows.Forms.Padding(4)
        Me.eDrawCk34.Name = "eDrawCk34"
        Me.eDrawCk34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.eDrawCk34.Size = New System.Drawing.Size(375, 31)
        Me.eDrawCk34.TabIndex = 73
        Me.eDrawCk34.Text = "ﾓｰｼｮﾝｽﾀﾃﾞｨをedrawingﾌｧｲﾙに保存"
        Me.eDrawCk34.UseVisualStyleBackColor = False
        '
        'eDrawCk33
        '
        Me.eDrawCk33.BackColor = System.Drawing.SystemColors.Control
        Me.eDrawCk33.Cursor = System.Windows.Forms.Cursors.Default
        Me.eDrawCk33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.eDrawCk33.Location = New System.Drawing.Point(32, 114)
        Me.eDrawCk33.Margin = New System.Windows.Forms.Padding(4)
        Me.eDrawCk33.Name = "eDrawCk33"
        Me.eDrawCk33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.eDrawCk33.Size = New System.Drawing.Size(321, 31)
        Me.eDrawCk33.TabIndex = 72
        Me.eDrawCk33.Text = "ﾃｰﾌﾞﾙﾌｨｰﾁｬｰをedrawingﾌｧｲﾙに保存"
        Me.eDrawCk33.UseVisualStyleBackColor = False
        '
        'eDrawCk32
        '
        Me.eDrawCk32.BackColor = System.Drawing.SystemColors.Control
        Me.eDrawCk32.Cursor = System.Windows.Forms.Cursors.Default
        Me.eDrawCk32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.eDrawCk32.Location = New System.Drawing.Point(32, 74)
        Me.eDrawCk32.Margin = New System.Windows.Forms.Padding(4)
        Me.eDrawCk32.Name = "eDrawCk32"
        Me.eDrawCk32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.eDrawCk32.Size = New System.Drawing.Size(372, 31)
        Me.eDrawCk32.TabIndex = 71
        Me.eDrawCk32.Text = "部品＆アセンブリのSTLエクスポートを許可"
        Me.eDrawCk32.UseVisualStyleBackColor = False
        '
        'eDrawCk31
        '
        Me.eDrawCk31.BackColor = System.Drawing.SystemColors.Control
        Me.eDrawCk31.Cursor = System.Windows.Forms.Cursors.Default
        Me.eDrawCk31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.eDrawCk31.Location = New System.Drawing.Point(32, 32)
        Me.eDrawCk31.Margin = New System.Windows.Forms.Padding(4)
        Me.eDrawCk31.Name = "eDrawCk31"
        Me.eDrawCk31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.eDrawCk31.Size = New System.Drawing.Size(268, 31)
        Me.eDrawCk31.TabIndex = 70
        Me.eDrawCk31.Text = "eDrawingﾌｧｲﾙの測定開始"
        Me.eDrawCk31.UseVisualStyleBackColor = False
        '
        'F_PARA
        '
        Me.F_PARA.Controls.Add(Me.PARACK)
        Me.F_PARA.Controls.Add(Me.ParaVerC)
        Me.F_PARA.Controls.Add(Me.Label13)
        Me.F_PARA.Location = New System.Drawing.Point(43, 584)
        Me.F_PARA.Margin = New System.Windows.Forms.Padding(4)
        Me.F_PARA.Name = "F_PARA"
        Me.F_PARA.Padding = New System.Windows.Forms.Padding(4)
        Me.F_PARA.Size = New System.Drawing.Size(480, 412)
        Me.F_PARA.TabIndex = 84
        Me.F_PARA.TabStop = False
        '
        'PARACK
        '
        Me.PARACK.BackColor = System.Drawing.SystemColors.Control
        Me.PARACK.Cursor = System.Windows.Forms.Cursors.Default
        Me.PARACK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PARACK.Location = New System.Drawing.Point(36, 85)
        Me.PARACK.Margin = New System.Windows.Forms.Padding(4)
        Me.PARACK.Name = "PARACK"
        Me.PARACK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PARACK.Size = New System.Drawing.Size(268, 31)
        Me.PARACK.TabIndex = 76
        Me.PARACK.Text = "アセンブリ階層構造の平坦化"
        Me.PARACK.UseVisualStyleBackColor = False
        '
        'ParaVerC
        '
        Me.ParaVerC.BackColor = System.Drawing.SystemColors.Window
        Me.ParaVerC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ParaVerC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ParaVerC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ParaVerC.Location = New System.Drawing.Point(115, 39)
        Me.ParaVerC.Margin = New System.Windows.Forms.Padding(4)
        Me.ParaVerC.Name = "ParaVerC"
        Me.ParaVerC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ParaVerC.Size = New System.Drawing.Size(85, 23)
        Me.ParaVerC.TabIndex = 75
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(36, 42)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(87, 31)
        Me.Label13.TabIndex = 77
        Me.Label13.Text = "バージョン"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(32, 139)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(225, 21)
        Me.Label11.TabIndex = 73
        Me.Label11.Text = "サーフェス表現／プリファレンス"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.Ch_Mono)
        Me.Frame7.Controls.Add(Me.Ch_Flat)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(21, 286)
        Me.Frame7.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(4)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(440, 88)
        Me.Frame7.TabIndex = 72
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "IGESアセンブリ構造"
        '
        'Ch_Mono
        '
        Me.Ch_Mono.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_Mono.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_Mono.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_Mono.Location = New System.Drawing.Point(11, 20)
        Me.Ch_Mono.Margin = New System.Windows.Forms.Padding(4)
        Me.Ch_Mono.Name = "Ch_Mono"
        Me.Ch_Mono.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_Mono.Size = New System.Drawing.Size(385, 31)
        Me.Ch_Mono.TabIndex = 0
        Me.Ch_Mono.Text = "アセンブリの全構成部品を単一のファイルに保存"
        Me.Ch_Mono.UseVisualStyleBackColor = False
        '
        'Ch_Flat
        '
        Me.Ch_Flat.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_Flat.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_Flat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_Flat.Location = New System.Drawing.Point(11, 50)
        Me.Ch_Flat.Margin = New System.Windows.Forms.Padding(4)
        Me.Ch_Flat.Name = "Ch_Flat"
        Me.Ch_Flat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_Flat.Size = New System.Drawing.Size(343, 31)
        Me.Ch_Flat.TabIndex = 1
        Me.Ch_Flat.Text = "アセンブリ階層構造の平坦化"
        Me.Ch_Flat.UseVisualStyleBackColor = False
        '
        'Ch_3DEX
        '
        Me.Ch_3DEX.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_3DEX.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_3DEX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_3DEX.Location = New System.Drawing.Point(32, 170)
        Me.Ch_3DEX.Margin = New System.Windows.Forms.Padding(4)
        Me.Ch_3DEX.Name = "Ch_3DEX"
        Me.Ch_3DEX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_3DEX.Size = New System.Drawing.Size(332, 31)
        Me.Ch_3DEX.TabIndex = 69
        Me.Ch_3DEX.Text = "３Ｄカーブフィーチャーのエクスポート"
        Me.Ch_3DEX.UseVisualStyleBackColor = False
        '
        'Cmb_Surface
        '
        Me.Cmb_Surface.BackColor = System.Drawing.SystemColors.Window
        Me.Cmb_Surface.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmb_Surface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Surface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cmb_Surface.Items.AddRange(New Object() {"STANDARD", "NURBS", "ALIAS", "ALPHACAM", "ANSYS", "COSMOS", "MASTERCAM", "MULTICAD", "SMARTCAM", "SURFCAM", "TEKSOFT"})
        Me.Cmb_Surface.Location = New System.Drawing.Point(251, 135)
        Me.Cmb_Surface.Margin = New System.Windows.Forms.Padding(4)
        Me.Cmb_Surface.Name = "Cmb_Surface"
        Me.Cmb_Surface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmb_Surface.Size = New System.Drawing.Size(201, 23)
        Me.Cmb_Surface.TabIndex = 68
        '
        'Ch_SkEX
        '
        Me.Ch_SkEX.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_SkEX.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_SkEX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_SkEX.Location = New System.Drawing.Point(32, 204)
        Me.Ch_SkEX.Margin = New System.Windows.Forms.Padding(4)
        Me.Ch_SkEX.Name = "Ch_SkEX"
        Me.Ch_SkEX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_SkEX.Size = New System.Drawing.Size(332, 31)
        Me.Ch_SkEX.TabIndex = 70
        Me.Ch_SkEX.Text = "スケッチエンティティのエクスポート"
        Me.Ch_SkEX.UseVisualStyleBackColor = False
        '
        'Ch_Trim
        '
        Me.Ch_Trim.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_Trim.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_Trim.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_Trim.Location = New System.Drawing.Point(32, 239)
        Me.Ch_Trim.Margin = New System.Windows.Forms.Padding(4)
        Me.Ch_Trim.Name = "Ch_Trim"
        Me.Ch_Trim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_Trim.Size = New System.Drawing.Size(332, 31)
        Me.Ch_Trim.TabIndex = 71
        Me.Ch_Trim.Text = "高度トリムカーブ精度を使用"
        Me.Ch_Trim.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Ch_Wire)
        Me.Frame5.Controls.Add(Me.Ch_Solid)
        Me.Frame5.Controls.Add(Me.Cmb_Solid)
        Me.Frame5.Controls.Add(Me.Cmb_Wire)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(24, 35)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(4)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(440, 91)
        Me.Frame5.TabIndex = 67
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "次のフォーマットで出力"
        '
        'Ch_Wire
        '
        Me.Ch_Wire.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_Wire.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_Wire.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_Wire.Location = New System.Drawing.Point(11, 50)
        Me.Ch_Wire.Margin = New System.Windows.Forms.Padding(4)
        Me.Ch_Wire.Name = "Ch_Wire"
        Me.Ch_Wire.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_Wire.Size = New System.Drawing.Size(183, 31)
        Me.Ch_Wire.TabIndex = 2
        Me.Ch_Wire.Text = "IGESワイヤフレーム"
        Me.Ch_Wire.UseVisualStyleBackColor = False
        '
        'Ch_Solid
        '
        Me.Ch_Solid.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_Solid.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_Solid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_Solid.Location = New System.Drawing.Point(11, 20)
        Me.Ch_Solid.Margin = New System.Windows.Forms.Padding(4)
        Me.Ch_Solid.Name = "Ch_Solid"
        Me.Ch_Solid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_Solid.Size = New System.Drawing.Size(184, 31)
        Me.Ch_Solid.TabIndex = 0
        Me.Ch_Solid.Text = "IGESソリッド／サーフェス"
        Me.Ch_Solid.UseVisualStyleBackColor = False
        '
        'Cmb_Solid
        '
        Me.Cmb_Solid.BackColor = System.Drawing.SystemColors.Window
        Me.Cmb_Solid.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmb_Solid.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Solid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cmb_Solid.Items.AddRange(New Object() {"ﾄﾘﾑｻｰﾌｪｽ", "ﾏﾆﾎｰﾙﾄﾞｿﾘｯﾄﾞB-rep"})
        Me.Cmb_Solid.Location = New System.Drawing.Point(201, 22)
        Me.Cmb_Solid.Margin = New System.Windows.Forms.Padding(4)
        Me.Cmb_Solid.Name = "Cmb_Solid"
        Me.Cmb_Solid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmb_Solid.Size = New System.Drawing.Size(227, 23)
        Me.Cmb_Solid.TabIndex = 1
        '
        'Cmb_Wire
        '
        Me.Cmb_Wire.BackColor = System.Drawing.SystemColors.Window
        Me.Cmb_Wire.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmb_Wire.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Wire.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cmb_Wire.Items.AddRange(New Object() {"B-スプライン", "パラメトリックスプライン"})
        Me.Cmb_Wire.Location = New System.Drawing.Point(201, 52)
        Me.Cmb_Wire.Margin = New System.Windows.Forms.Padding(4)
        Me.Cmb_Wire.Name = "Cmb_Wire"
        Me.Cmb_Wire.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmb_Wire.Size = New System.Drawing.Size(227, 23)
        Me.Cmb_Wire.TabIndex = 3
        '
        'F_IGES
        '
        Me.F_IGES.Controls.Add(Me.Ch_Spl)
        Me.F_IGES.Controls.Add(Me.Frame5)
        Me.F_IGES.Controls.Add(Me.Ch_Trim)
        Me.F_IGES.Controls.Add(Me.Ch_SkEX)
        Me.F_IGES.Controls.Add(Me.Cmb_Surface)
        Me.F_IGES.Controls.Add(Me.Ch_3DEX)
        Me.F_IGES.Controls.Add(Me.Frame7)
        Me.F_IGES.Controls.Add(Me.Label11)
        Me.F_IGES.Location = New System.Drawing.Point(635, 72)
        Me.F_IGES.Margin = New System.Windows.Forms.Padding(4)
        Me.F_IGES.Name = "F_IGES"
        Me.F_IGES.Padding = New System.Windows.Forms.Padding(4)
        Me.F_IGES.Size = New System.Drawing.Size(480, 412)
        Me.F_IGES.TabIndex = 82
        Me.F_IGES.TabStop = False
        '
        'Ch_Spl
        '
        Me.Ch_Spl.AutoSize = True
        Me.Ch_Spl.Location = New System.Drawing.Point(32, 381)
        Me.Ch_Spl.Name = "Ch_Spl"
        Me.Ch_Spl.Size = New System.Drawing.Size(116, 19)
        Me.Ch_Spl.TabIndex = 74
        Me.Ch_Spl.Text = "周期面の分割"
        Me.Ch_Spl.UseVisualStyleBackColor = True
        '
        'Frm_TIFOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1217, 950)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.CancelCmd)
        Me.Controls.Add(Me.OkCmd)
        Me.Controls.Add(Me.F_STEP)
        Me.Controls.Add(Me.F_IGES)
        Me.Controls.Add(Me.F_EDRAW3)
        Me.Controls.Add(Me.F_PARA)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(308, 303)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_TIFOption"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "変換設定"
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.F_STEP.ResumeLayout(False)
        Me.F_STEP.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.F_EDRAW3.ResumeLayout(False)
        Me.F_EDRAW3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.F_PARA.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.F_IGES.ResumeLayout(False)
        Me.F_IGES.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
