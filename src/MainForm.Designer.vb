<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.btnChangeMDB = New System.Windows.Forms.Button()
        Me.lbl大会名 = New System.Windows.Forms.Label()
        Me.lblPName = New System.Windows.Forms.Label()
        Me.lblKaijo = New System.Windows.Forms.Label()
        Me.lblKaisai = New System.Windows.Forms.Label()
        Me.lblPlace = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblLine1 = New System.Windows.Forms.Label()
        Me.btnKFO = New System.Windows.Forms.Button()
        Me.lblKF = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblRSheet = New System.Windows.Forms.Label()
        Me.lblKSheet = New System.Windows.Forms.Label()
        Me.cmbSelectRace = New System.Windows.Forms.ComboBox()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbMaxJ = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdTargetSelect = New System.Windows.Forms.RadioButton()
        Me.rdTargetRace = New System.Windows.Forms.RadioButton()
        Me.rdTargetAll = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdSaveSame = New System.Windows.Forms.RadioButton()
        Me.rdSaveSyumoku = New System.Windows.Forms.RadioButton()
        Me.rdSaveTeam = New System.Windows.Forms.RadioButton()
        Me.lblSaveFolder = New System.Windows.Forms.Label()
        Me.btnMakePdf = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tbx_K_mes = New System.Windows.Forms.TextBox()
        Me.tbx_R_mes = New System.Windows.Forms.TextBox()
        Me.btnHowTo = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rdExCsv = New System.Windows.Forms.RadioButton()
        Me.rdExExcel = New System.Windows.Forms.RadioButton()
        Me.rdExPdf = New System.Windows.Forms.RadioButton()
        Me.rdExPrint = New System.Windows.Forms.RadioButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnCheckNum = New System.Windows.Forms.Button()
        Me.nudRelayCount = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbxJuni = New System.Windows.Forms.CheckBox()
        Me.cbxFinal = New System.Windows.Forms.CheckBox()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnSaveFolder = New System.Windows.Forms.Button()
        Me.btnKakucho = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rdClassNo = New System.Windows.Forms.RadioButton()
        Me.rdClass = New System.Windows.Forms.RadioButton()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.nudPrint = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nudRelayCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.nudPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnQuit
        '
        Me.btnQuit.BackColor = System.Drawing.SystemColors.HotTrack
        Me.btnQuit.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnQuit.ForeColor = System.Drawing.Color.Snow
        Me.btnQuit.Location = New System.Drawing.Point(887, 600)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(104, 59)
        Me.btnQuit.TabIndex = 7
        Me.btnQuit.Text = "終了"
        Me.btnQuit.UseVisualStyleBackColor = False
        '
        'btnChangeMDB
        '
        Me.btnChangeMDB.Location = New System.Drawing.Point(12, 47)
        Me.btnChangeMDB.Name = "btnChangeMDB"
        Me.btnChangeMDB.Size = New System.Drawing.Size(104, 40)
        Me.btnChangeMDB.TabIndex = 0
        Me.btnChangeMDB.Text = "対象大会の変更"
        Me.btnChangeMDB.UseVisualStyleBackColor = True
        '
        'lbl大会名
        '
        Me.lbl大会名.AutoSize = True
        Me.lbl大会名.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl大会名.Location = New System.Drawing.Point(122, 53)
        Me.lbl大会名.Name = "lbl大会名"
        Me.lbl大会名.Size = New System.Drawing.Size(76, 22)
        Me.lbl大会名.TabIndex = 8
        Me.lbl大会名.Text = "大会名"
        '
        'lblPName
        '
        Me.lblPName.AutoSize = True
        Me.lblPName.Font = New System.Drawing.Font("MS UI Gothic", 26.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPName.Location = New System.Drawing.Point(147, 9)
        Me.lblPName.Name = "lblPName"
        Me.lblPName.Size = New System.Drawing.Size(295, 35)
        Me.lblPName.TabIndex = 10
        Me.lblPName.Text = "競技結果差込印刷"
        '
        'lblKaijo
        '
        Me.lblKaijo.AutoSize = True
        Me.lblKaijo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaijo.Location = New System.Drawing.Point(66, 96)
        Me.lblKaijo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblKaijo.Name = "lblKaijo"
        Me.lblKaijo.Size = New System.Drawing.Size(39, 16)
        Me.lblKaijo.TabIndex = 21
        Me.lblKaijo.Text = "会場"
        '
        'lblKaisai
        '
        Me.lblKaisai.AutoSize = True
        Me.lblKaisai.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaisai.Location = New System.Drawing.Point(441, 95)
        Me.lblKaisai.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblKaisai.Name = "lblKaisai"
        Me.lblKaisai.Size = New System.Drawing.Size(55, 16)
        Me.lblKaisai.TabIndex = 20
        Me.lblKaisai.Text = "開催日"
        '
        'lblPlace
        '
        Me.lblPlace.AutoSize = True
        Me.lblPlace.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPlace.Location = New System.Drawing.Point(149, 93)
        Me.lblPlace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPlace.Name = "lblPlace"
        Me.lblPlace.Size = New System.Drawing.Size(47, 19)
        Me.lblPlace.TabIndex = 19
        Me.lblPlace.Text = "会場"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDate.Location = New System.Drawing.Point(524, 91)
        Me.lblDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(66, 19)
        Me.lblDate.TabIndex = 18
        Me.lblDate.Text = "開催日"
        '
        'lblLine1
        '
        Me.lblLine1.AutoSize = True
        Me.lblLine1.Location = New System.Drawing.Point(6, 117)
        Me.lblLine1.Name = "lblLine1"
        Me.lblLine1.Size = New System.Drawing.Size(1001, 12)
        Me.lblLine1.TabIndex = 65
        Me.lblLine1.Text = "----------------------------------------------------------------------------------------------------------------------------------------------------------------------"
        '
        'btnKFO
        '
        Me.btnKFO.Location = New System.Drawing.Point(12, 134)
        Me.btnKFO.Name = "btnKFO"
        Me.btnKFO.Size = New System.Drawing.Size(115, 41)
        Me.btnKFO.TabIndex = 1
        Me.btnKFO.Text = "ひな型ファイルの指定"
        Me.btnKFO.UseVisualStyleBackColor = True
        '
        'lblKF
        '
        Me.lblKF.AutoSize = True
        Me.lblKF.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKF.Location = New System.Drawing.Point(133, 147)
        Me.lblKF.Name = "lblKF"
        Me.lblKF.Size = New System.Drawing.Size(212, 13)
        Me.lblKF.TabIndex = 69
        Me.lblKF.Text = "<=== ひな型ファイルを指定してください。"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1001, 12)
        Me.Label1.TabIndex = 71
        Me.Label1.Text = "----------------------------------------------------------------------------------------------------------------------------------------------------------------------"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 585)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1001, 12)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = "----------------------------------------------------------------------------------------------------------------------------------------------------------------------"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(548, 331)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "リレー用："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(542, 223)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "個人用　："
        '
        'lblRSheet
        '
        Me.lblRSheet.AutoSize = True
        Me.lblRSheet.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRSheet.Location = New System.Drawing.Point(610, 331)
        Me.lblRSheet.Name = "lblRSheet"
        Me.lblRSheet.Size = New System.Drawing.Size(0, 13)
        Me.lblRSheet.TabIndex = 76
        '
        'lblKSheet
        '
        Me.lblKSheet.AutoSize = True
        Me.lblKSheet.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKSheet.Location = New System.Drawing.Point(610, 223)
        Me.lblKSheet.Name = "lblKSheet"
        Me.lblKSheet.Size = New System.Drawing.Size(0, 13)
        Me.lblKSheet.TabIndex = 75
        '
        'cmbSelectRace
        '
        Me.cmbSelectRace.Enabled = False
        Me.cmbSelectRace.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbSelectRace.FormattingEnabled = True
        Me.cmbSelectRace.Location = New System.Drawing.Point(12, 190)
        Me.cmbSelectRace.Name = "cmbSelectRace"
        Me.cmbSelectRace.Size = New System.Drawing.Size(483, 29)
        Me.cmbSelectRace.TabIndex = 2
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.AllowUserToResizeColumns = False
        Me.dgv.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv.Enabled = False
        Me.dgv.Location = New System.Drawing.Point(12, 225)
        Me.dgv.Name = "dgv"
        Me.dgv.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv.RowHeadersVisible = False
        Me.dgv.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgv.RowTemplate.Height = 21
        Me.dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv.Size = New System.Drawing.Size(524, 202)
        Me.dgv.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Location = New System.Drawing.Point(25, 431)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 12)
        Me.Label5.TabIndex = 80
        Me.Label5.Text = "作成するのは"
        '
        'cmbMaxJ
        '
        Me.cmbMaxJ.Enabled = False
        Me.cmbMaxJ.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbMaxJ.FormattingEnabled = True
        Me.cmbMaxJ.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbMaxJ.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "∞"})
        Me.cmbMaxJ.Location = New System.Drawing.Point(27, 459)
        Me.cmbMaxJ.Name = "cmbMaxJ"
        Me.cmbMaxJ.Size = New System.Drawing.Size(45, 35)
        Me.cmbMaxJ.TabIndex = 81
        Me.cmbMaxJ.Text = "3"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Location = New System.Drawing.Point(78, 475)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 12)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "位まで"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdTargetSelect)
        Me.GroupBox1.Controls.Add(Me.rdTargetRace)
        Me.GroupBox1.Controls.Add(Me.rdTargetAll)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(121, 433)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(149, 90)
        Me.GroupBox1.TabIndex = 84
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "対象は"
        '
        'rdTargetSelect
        '
        Me.rdTargetSelect.AutoSize = True
        Me.rdTargetSelect.Location = New System.Drawing.Point(14, 62)
        Me.rdTargetSelect.Name = "rdTargetSelect"
        Me.rdTargetSelect.Size = New System.Drawing.Size(129, 16)
        Me.rdTargetSelect.TabIndex = 2
        Me.rdTargetSelect.Text = "選択している選手のみ"
        Me.rdTargetSelect.UseVisualStyleBackColor = True
        '
        'rdTargetRace
        '
        Me.rdTargetRace.AutoSize = True
        Me.rdTargetRace.Checked = True
        Me.rdTargetRace.Location = New System.Drawing.Point(14, 40)
        Me.rdTargetRace.Name = "rdTargetRace"
        Me.rdTargetRace.Size = New System.Drawing.Size(129, 16)
        Me.rdTargetRace.TabIndex = 1
        Me.rdTargetRace.TabStop = True
        Me.rdTargetRace.Text = "表示している競技のみ"
        Me.rdTargetRace.UseVisualStyleBackColor = True
        '
        'rdTargetAll
        '
        Me.rdTargetAll.AutoSize = True
        Me.rdTargetAll.Location = New System.Drawing.Point(14, 18)
        Me.rdTargetAll.Name = "rdTargetAll"
        Me.rdTargetAll.Size = New System.Drawing.Size(83, 16)
        Me.rdTargetAll.TabIndex = 0
        Me.rdTargetAll.Text = "全試合結果"
        Me.rdTargetAll.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdSaveSame)
        Me.GroupBox2.Controls.Add(Me.rdSaveSyumoku)
        Me.GroupBox2.Controls.Add(Me.rdSaveTeam)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(397, 433)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(141, 90)
        Me.GroupBox2.TabIndex = 85
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ファイルは"
        Me.GroupBox2.Visible = False
        '
        'rdSaveSame
        '
        Me.rdSaveSame.AutoSize = True
        Me.rdSaveSame.Location = New System.Drawing.Point(6, 62)
        Me.rdSaveSame.Name = "rdSaveSame"
        Me.rdSaveSame.Size = New System.Drawing.Size(108, 16)
        Me.rdSaveSame.TabIndex = 2
        Me.rdSaveSame.Text = "すべて同じフォルダ"
        Me.rdSaveSame.UseVisualStyleBackColor = True
        '
        'rdSaveSyumoku
        '
        Me.rdSaveSyumoku.AutoSize = True
        Me.rdSaveSyumoku.Location = New System.Drawing.Point(6, 40)
        Me.rdSaveSyumoku.Name = "rdSaveSyumoku"
        Me.rdSaveSyumoku.Size = New System.Drawing.Size(92, 16)
        Me.rdSaveSyumoku.TabIndex = 1
        Me.rdSaveSyumoku.Text = "種目別に保存"
        Me.rdSaveSyumoku.UseVisualStyleBackColor = True
        '
        'rdSaveTeam
        '
        Me.rdSaveTeam.AutoSize = True
        Me.rdSaveTeam.Checked = True
        Me.rdSaveTeam.Location = New System.Drawing.Point(6, 18)
        Me.rdSaveTeam.Name = "rdSaveTeam"
        Me.rdSaveTeam.Size = New System.Drawing.Size(116, 16)
        Me.rdSaveTeam.TabIndex = 0
        Me.rdSaveTeam.TabStop = True
        Me.rdSaveTeam.Text = "競技団体別に保存"
        Me.rdSaveTeam.UseVisualStyleBackColor = True
        '
        'lblSaveFolder
        '
        Me.lblSaveFolder.AutoSize = True
        Me.lblSaveFolder.Enabled = False
        Me.lblSaveFolder.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaveFolder.Location = New System.Drawing.Point(412, 555)
        Me.lblSaveFolder.Name = "lblSaveFolder"
        Me.lblSaveFolder.Size = New System.Drawing.Size(24, 13)
        Me.lblSaveFolder.TabIndex = 87
        Me.lblSaveFolder.Text = "c:\"
        Me.lblSaveFolder.Visible = False
        '
        'btnMakePdf
        '
        Me.btnMakePdf.BackColor = System.Drawing.Color.Tomato
        Me.btnMakePdf.Enabled = False
        Me.btnMakePdf.Font = New System.Drawing.Font("MS UI Gothic", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMakePdf.ForeColor = System.Drawing.Color.Snow
        Me.btnMakePdf.Location = New System.Drawing.Point(53, 600)
        Me.btnMakePdf.Name = "btnMakePdf"
        Me.btnMakePdf.Size = New System.Drawing.Size(217, 59)
        Me.btnMakePdf.TabIndex = 5
        Me.btnMakePdf.Text = "実行！"
        Me.btnMakePdf.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'tbx_K_mes
        '
        Me.tbx_K_mes.BackColor = System.Drawing.SystemColors.Control
        Me.tbx_K_mes.Enabled = False
        Me.tbx_K_mes.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbx_K_mes.Location = New System.Drawing.Point(551, 239)
        Me.tbx_K_mes.Multiline = True
        Me.tbx_K_mes.Name = "tbx_K_mes"
        Me.tbx_K_mes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbx_K_mes.Size = New System.Drawing.Size(441, 80)
        Me.tbx_K_mes.TabIndex = 0
        '
        'tbx_R_mes
        '
        Me.tbx_R_mes.BackColor = System.Drawing.SystemColors.Control
        Me.tbx_R_mes.Enabled = False
        Me.tbx_R_mes.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbx_R_mes.Location = New System.Drawing.Point(551, 347)
        Me.tbx_R_mes.Multiline = True
        Me.tbx_R_mes.Name = "tbx_R_mes"
        Me.tbx_R_mes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbx_R_mes.Size = New System.Drawing.Size(441, 80)
        Me.tbx_R_mes.TabIndex = 93
        '
        'btnHowTo
        '
        Me.btnHowTo.BackColor = System.Drawing.SystemColors.Info
        Me.btnHowTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHowTo.Location = New System.Drawing.Point(916, 12)
        Me.btnHowTo.Name = "btnHowTo"
        Me.btnHowTo.Size = New System.Drawing.Size(75, 32)
        Me.btnHowTo.TabIndex = 94
        Me.btnHowTo.Text = "使い方"
        Me.btnHowTo.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rdExCsv)
        Me.GroupBox3.Controls.Add(Me.rdExExcel)
        Me.GroupBox3.Controls.Add(Me.rdExPdf)
        Me.GroupBox3.Controls.Add(Me.rdExPrint)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(276, 433)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(115, 110)
        Me.GroupBox3.TabIndex = 95
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "実行する処理は"
        '
        'rdExCsv
        '
        Me.rdExCsv.AutoSize = True
        Me.rdExCsv.Location = New System.Drawing.Point(6, 84)
        Me.rdExCsv.Name = "rdExCsv"
        Me.rdExCsv.Size = New System.Drawing.Size(80, 16)
        Me.rdExCsv.TabIndex = 3
        Me.rdExCsv.Text = "CSVで保存"
        Me.rdExCsv.UseVisualStyleBackColor = True
        '
        'rdExExcel
        '
        Me.rdExExcel.AutoSize = True
        Me.rdExExcel.Location = New System.Drawing.Point(6, 62)
        Me.rdExExcel.Name = "rdExExcel"
        Me.rdExExcel.Size = New System.Drawing.Size(85, 16)
        Me.rdExExcel.TabIndex = 2
        Me.rdExExcel.Text = "Excelで保存"
        Me.rdExExcel.UseVisualStyleBackColor = True
        '
        'rdExPdf
        '
        Me.rdExPdf.AutoSize = True
        Me.rdExPdf.Location = New System.Drawing.Point(6, 40)
        Me.rdExPdf.Name = "rdExPdf"
        Me.rdExPdf.Size = New System.Drawing.Size(74, 16)
        Me.rdExPdf.TabIndex = 1
        Me.rdExPdf.Text = "Pdfで保存"
        Me.rdExPdf.UseVisualStyleBackColor = True
        '
        'rdExPrint
        '
        Me.rdExPrint.AutoSize = True
        Me.rdExPrint.Checked = True
        Me.rdExPrint.Location = New System.Drawing.Point(6, 18)
        Me.rdExPrint.Name = "rdExPrint"
        Me.rdExPrint.Size = New System.Drawing.Size(47, 16)
        Me.rdExPrint.TabIndex = 0
        Me.rdExPrint.TabStop = True
        Me.rdExPrint.Text = "印刷"
        Me.rdExPrint.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 700
        '
        'btnCheckNum
        '
        Me.btnCheckNum.Location = New System.Drawing.Point(895, 130)
        Me.btnCheckNum.Name = "btnCheckNum"
        Me.btnCheckNum.Size = New System.Drawing.Size(96, 23)
        Me.btnCheckNum.TabIndex = 96
        Me.btnCheckNum.Text = "必要枚数確認"
        Me.btnCheckNum.UseVisualStyleBackColor = True
        '
        'nudRelayCount
        '
        Me.nudRelayCount.Location = New System.Drawing.Point(940, 159)
        Me.nudRelayCount.Name = "nudRelayCount"
        Me.nudRelayCount.Size = New System.Drawing.Size(36, 19)
        Me.nudRelayCount.TabIndex = 97
        Me.nudRelayCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRelayCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(893, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 98
        Me.Label7.Text = "リレーは"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(975, 162)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 12)
        Me.Label8.TabIndex = 99
        Me.Label8.Text = "枚"
        '
        'cbxJuni
        '
        Me.cbxJuni.AutoSize = True
        Me.cbxJuni.Checked = My.MySettings.Default.CJuni
        Me.cbxJuni.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxJuni.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "CJuni", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbxJuni.Enabled = False
        Me.cbxJuni.Location = New System.Drawing.Point(641, 200)
        Me.cbxJuni.Name = "cbxJuni"
        Me.cbxJuni.Size = New System.Drawing.Size(95, 16)
        Me.cbxJuni.TabIndex = 101
        Me.cbxJuni.Text = "順位はクラス別"
        Me.cbxJuni.UseVisualStyleBackColor = True
        '
        'cbxFinal
        '
        Me.cbxFinal.AutoSize = True
        Me.cbxFinal.Checked = My.MySettings.Default.ViewFinal
        Me.cbxFinal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxFinal.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ViewFinal", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbxFinal.Enabled = False
        Me.cbxFinal.Location = New System.Drawing.Point(542, 200)
        Me.cbxFinal.Name = "cbxFinal"
        Me.cbxFinal.Size = New System.Drawing.Size(93, 16)
        Me.cbxFinal.TabIndex = 100
        Me.cbxFinal.Text = "決勝のみ表示"
        Me.cbxFinal.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.BackColor = System.Drawing.Color.YellowGreen
        Me.btnPrev.Enabled = False
        Me.btnPrev.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPrev.ForeColor = System.Drawing.Color.Snow
        Me.btnPrev.Location = New System.Drawing.Point(415, 600)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(217, 59)
        Me.btnPrev.TabIndex = 102
        Me.btnPrev.Text = "選択されている" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "競技結果に対するプレビュー"
        Me.btnPrev.UseVisualStyleBackColor = False
        '
        'btnSaveFolder
        '
        Me.btnSaveFolder.Enabled = False
        Me.btnSaveFolder.Location = New System.Drawing.Point(276, 549)
        Me.btnSaveFolder.Name = "btnSaveFolder"
        Me.btnSaveFolder.Size = New System.Drawing.Size(130, 27)
        Me.btnSaveFolder.TabIndex = 6
        Me.btnSaveFolder.Text = "ファイルの保存先の指定"
        Me.btnSaveFolder.UseVisualStyleBackColor = True
        Me.btnSaveFolder.Visible = False
        '
        'btnKakucho
        '
        Me.btnKakucho.Enabled = False
        Me.btnKakucho.Location = New System.Drawing.Point(885, 433)
        Me.btnKakucho.Name = "btnKakucho"
        Me.btnKakucho.Size = New System.Drawing.Size(106, 90)
        Me.btnKakucho.TabIndex = 103
        Me.btnKakucho.Text = "所属名表示を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "拡張する"
        Me.btnKakucho.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rdClassNo)
        Me.GroupBox4.Controls.Add(Me.rdClass)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(19, 511)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(87, 65)
        Me.GroupBox4.TabIndex = 104
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "順位は"
        Me.GroupBox4.Visible = False
        '
        'rdClassNo
        '
        Me.rdClassNo.AutoSize = True
        Me.rdClassNo.Location = New System.Drawing.Point(6, 40)
        Me.rdClassNo.Name = "rdClassNo"
        Me.rdClassNo.Size = New System.Drawing.Size(72, 16)
        Me.rdClassNo.TabIndex = 1
        Me.rdClassNo.Text = "クラス無視"
        Me.rdClassNo.UseVisualStyleBackColor = True
        '
        'rdClass
        '
        Me.rdClass.AutoSize = True
        Me.rdClass.Checked = True
        Me.rdClass.Location = New System.Drawing.Point(6, 18)
        Me.rdClass.Name = "rdClass"
        Me.rdClass.Size = New System.Drawing.Size(69, 16)
        Me.rdClass.TabIndex = 0
        Me.rdClass.TabStop = True
        Me.rdClass.Text = "クラス別に"
        Me.rdClass.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(502, 190)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(34, 30)
        Me.btnNext.TabIndex = 105
        Me.btnNext.Text = "次"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'nudPrint
        '
        Me.nudPrint.Font = New System.Drawing.Font("MS UI Gothic", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudPrint.Location = New System.Drawing.Point(276, 622)
        Me.nudPrint.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudPrint.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPrint.Name = "nudPrint"
        Me.nudPrint.Size = New System.Drawing.Size(41, 34)
        Me.nudPrint.TabIndex = 106
        Me.nudPrint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudPrint.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(276, 607)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 12)
        Me.Label9.TabIndex = 107
        Me.Label9.Text = "リレー競技は"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(323, 632)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 24)
        Me.Label10.TabIndex = 108
        Me.Label10.Text = "枚" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "印刷します"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 671)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.nudPrint)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnKakucho)
        Me.Controls.Add(Me.btnPrev)
        Me.Controls.Add(Me.cbxJuni)
        Me.Controls.Add(Me.cbxFinal)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.nudRelayCount)
        Me.Controls.Add(Me.btnCheckNum)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnHowTo)
        Me.Controls.Add(Me.tbx_R_mes)
        Me.Controls.Add(Me.tbx_K_mes)
        Me.Controls.Add(Me.btnMakePdf)
        Me.Controls.Add(Me.lblSaveFolder)
        Me.Controls.Add(Me.btnSaveFolder)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbMaxJ)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.cmbSelectRace)
        Me.Controls.Add(Me.lblRSheet)
        Me.Controls.Add(Me.lblKSheet)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKF)
        Me.Controls.Add(Me.btnKFO)
        Me.Controls.Add(Me.lblLine1)
        Me.Controls.Add(Me.lblKaijo)
        Me.Controls.Add(Me.lblKaisai)
        Me.Controls.Add(Me.lblPlace)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblPName)
        Me.Controls.Add(Me.lbl大会名)
        Me.Controls.Add(Me.btnChangeMDB)
        Me.Controls.Add(Me.btnQuit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "イラ～ズ　シリーズ　第6弾"
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.nudRelayCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.nudPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents btnChangeMDB As System.Windows.Forms.Button
    Friend WithEvents lblPName As System.Windows.Forms.Label
    Friend WithEvents lblKaijo As System.Windows.Forms.Label
    Friend WithEvents lblKaisai As System.Windows.Forms.Label
    Friend WithEvents lblLine1 As System.Windows.Forms.Label
    Friend WithEvents btnKFO As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMakePdf As System.Windows.Forms.Button
    Friend WithEvents btnHowTo As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCheckNum As System.Windows.Forms.Button
    Friend WithEvents nudRelayCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnSaveFolder As System.Windows.Forms.Button
    Friend WithEvents btnKakucho As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rdClassNo As System.Windows.Forms.RadioButton
    Friend WithEvents rdClass As System.Windows.Forms.RadioButton
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents nudPrint As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
