<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.imp_calc = New System.Windows.Forms.Button()
        Me.imp_rl_unit = New System.Windows.Forms.Label()
        Me.abs_imp_unit = New System.Windows.Forms.Label()
        Me.imp_ig_unit = New System.Windows.Forms.Label()
        Me.lbl_z_c = New System.Windows.Forms.Label()
        Me.lbl_z_a = New System.Windows.Forms.Label()
        Me.freq_unit = New System.Windows.Forms.ComboBox()
        Me.deg_lbl = New System.Windows.Forms.Label()
        Me.isou_kaku = New System.Windows.Forms.Label()
        Me.abs_imp_lbl = New System.Windows.Forms.Label()
        Me.kyosu_unit = New System.Windows.Forms.Label()
        Me.imp_ig_lbl = New System.Windows.Forms.Label()
        Me.imp_rl_lbl = New System.Windows.Forms.Label()
        Me.freq_inp = New System.Windows.Forms.NumericUpDown()
        Me.clear = New System.Windows.Forms.Button()
        Me.owari = New System.Windows.Forms.Button()
        Me.freq_char_grf = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuFileSaveAs = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.mnuFileExit = New System.Windows.Forms.MenuItem()
        Me.mnuEdit = New System.Windows.Forms.MenuItem()
        Me.mnuEditCopy = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuHelpIndex = New System.Windows.Forms.MenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1.SuspendLayout()
        CType(Me.freq_inp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1280, 943)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Navy
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.imp_calc)
        Me.Panel1.Controls.Add(Me.imp_rl_unit)
        Me.Panel1.Controls.Add(Me.abs_imp_unit)
        Me.Panel1.Controls.Add(Me.imp_ig_unit)
        Me.Panel1.Controls.Add(Me.lbl_z_c)
        Me.Panel1.Controls.Add(Me.lbl_z_a)
        Me.Panel1.Controls.Add(Me.freq_unit)
        Me.Panel1.Controls.Add(Me.deg_lbl)
        Me.Panel1.Controls.Add(Me.isou_kaku)
        Me.Panel1.Controls.Add(Me.abs_imp_lbl)
        Me.Panel1.Controls.Add(Me.kyosu_unit)
        Me.Panel1.Controls.Add(Me.imp_ig_lbl)
        Me.Panel1.Controls.Add(Me.imp_rl_lbl)
        Me.Panel1.Controls.Add(Me.freq_inp)
        Me.Panel1.Controls.Add(Me.clear)
        Me.Panel1.Controls.Add(Me.owari)
        Me.Panel1.Controls.Add(Me.freq_char_grf)
        Me.Panel1.Location = New System.Drawing.Point(78, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(610, 87)
        Me.Panel1.TabIndex = 4
        '
        'imp_calc
        '
        Me.imp_calc.BackColor = System.Drawing.Color.PaleGreen
        Me.imp_calc.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.imp_calc.Location = New System.Drawing.Point(5, 43)
        Me.imp_calc.Name = "imp_calc"
        Me.imp_calc.Size = New System.Drawing.Size(78, 36)
        Me.imp_calc.TabIndex = 22
        Me.imp_calc.Text = "インピーダンス計算"
        '
        'imp_rl_unit
        '
        Me.imp_rl_unit.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.imp_rl_unit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imp_rl_unit.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.imp_rl_unit.Location = New System.Drawing.Point(284, 9)
        Me.imp_rl_unit.Name = "imp_rl_unit"
        Me.imp_rl_unit.Size = New System.Drawing.Size(56, 25)
        Me.imp_rl_unit.TabIndex = 21
        Me.imp_rl_unit.Text = "Ω"
        '
        'abs_imp_unit
        '
        Me.abs_imp_unit.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.abs_imp_unit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.abs_imp_unit.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.abs_imp_unit.Location = New System.Drawing.Point(284, 48)
        Me.abs_imp_unit.Name = "abs_imp_unit"
        Me.abs_imp_unit.Size = New System.Drawing.Size(56, 25)
        Me.abs_imp_unit.TabIndex = 20
        Me.abs_imp_unit.Text = "Ω"
        '
        'imp_ig_unit
        '
        Me.imp_ig_unit.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.imp_ig_unit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imp_ig_unit.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.imp_ig_unit.Location = New System.Drawing.Point(454, 9)
        Me.imp_ig_unit.Name = "imp_ig_unit"
        Me.imp_ig_unit.Size = New System.Drawing.Size(56, 25)
        Me.imp_ig_unit.TabIndex = 19
        Me.imp_ig_unit.Text = "Ω"
        '
        'lbl_z_c
        '
        Me.lbl_z_c.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl_z_c.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_z_c.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_z_c.Location = New System.Drawing.Point(171, 9)
        Me.lbl_z_c.Name = "lbl_z_c"
        Me.lbl_z_c.Size = New System.Drawing.Size(45, 25)
        Me.lbl_z_c.TabIndex = 17
        Me.lbl_z_c.Text = "Ｚ＝"
        '
        'lbl_z_a
        '
        Me.lbl_z_a.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbl_z_a.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_z_a.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_z_a.Location = New System.Drawing.Point(171, 48)
        Me.lbl_z_a.Name = "lbl_z_a"
        Me.lbl_z_a.Size = New System.Drawing.Size(45, 25)
        Me.lbl_z_a.TabIndex = 16
        Me.lbl_z_a.Text = "Ｚ＝"
        '
        'freq_unit
        '
        Me.freq_unit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.freq_unit.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.freq_unit.Location = New System.Drawing.Point(86, 8)
        Me.freq_unit.Name = "freq_unit"
        Me.freq_unit.Size = New System.Drawing.Size(76, 29)
        Me.freq_unit.TabIndex = 15
        Me.freq_unit.Text = "Ｈｚ"
        '
        'deg_lbl
        '
        Me.deg_lbl.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.deg_lbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.deg_lbl.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.deg_lbl.Location = New System.Drawing.Point(447, 48)
        Me.deg_lbl.Name = "deg_lbl"
        Me.deg_lbl.Size = New System.Drawing.Size(45, 25)
        Me.deg_lbl.TabIndex = 13
        Me.deg_lbl.Text = "度"
        '
        'isou_kaku
        '
        Me.isou_kaku.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.isou_kaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.isou_kaku.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.isou_kaku.Location = New System.Drawing.Point(364, 48)
        Me.isou_kaku.Name = "isou_kaku"
        Me.isou_kaku.Size = New System.Drawing.Size(82, 25)
        Me.isou_kaku.TabIndex = 12
        '
        'abs_imp_lbl
        '
        Me.abs_imp_lbl.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.abs_imp_lbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.abs_imp_lbl.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.abs_imp_lbl.Location = New System.Drawing.Point(216, 48)
        Me.abs_imp_lbl.Name = "abs_imp_lbl"
        Me.abs_imp_lbl.Size = New System.Drawing.Size(67, 25)
        Me.abs_imp_lbl.TabIndex = 11
        '
        'kyosu_unit
        '
        Me.kyosu_unit.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.kyosu_unit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.kyosu_unit.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.kyosu_unit.Location = New System.Drawing.Point(340, 9)
        Me.kyosu_unit.Name = "kyosu_unit"
        Me.kyosu_unit.Size = New System.Drawing.Size(45, 25)
        Me.kyosu_unit.TabIndex = 10
        Me.kyosu_unit.Text = "＋ｊ"
        '
        'imp_ig_lbl
        '
        Me.imp_ig_lbl.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.imp_ig_lbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imp_ig_lbl.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.imp_ig_lbl.Location = New System.Drawing.Point(386, 9)
        Me.imp_ig_lbl.Name = "imp_ig_lbl"
        Me.imp_ig_lbl.Size = New System.Drawing.Size(67, 25)
        Me.imp_ig_lbl.TabIndex = 9
        '
        'imp_rl_lbl
        '
        Me.imp_rl_lbl.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.imp_rl_lbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imp_rl_lbl.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.imp_rl_lbl.Location = New System.Drawing.Point(216, 9)
        Me.imp_rl_lbl.Name = "imp_rl_lbl"
        Me.imp_rl_lbl.Size = New System.Drawing.Size(67, 25)
        Me.imp_rl_lbl.TabIndex = 8
        '
        'freq_inp
        '
        Me.freq_inp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.freq_inp.DecimalPlaces = 2
        Me.freq_inp.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.freq_inp.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.freq_inp.Location = New System.Drawing.Point(3, 8)
        Me.freq_inp.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.freq_inp.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.freq_inp.Name = "freq_inp"
        Me.freq_inp.Size = New System.Drawing.Size(83, 28)
        Me.freq_inp.TabIndex = 7
        Me.freq_inp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.freq_inp.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        Me.freq_inp.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'clear
        '
        Me.clear.BackColor = System.Drawing.Color.SandyBrown
        Me.clear.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.clear.Location = New System.Drawing.Point(519, 5)
        Me.clear.Name = "clear"
        Me.clear.Size = New System.Drawing.Size(78, 36)
        Me.clear.TabIndex = 6
        Me.clear.Text = "クリア"
        '
        'owari
        '
        Me.owari.BackColor = System.Drawing.Color.SkyBlue
        Me.owari.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.owari.Location = New System.Drawing.Point(519, 43)
        Me.owari.Name = "owari"
        Me.owari.Size = New System.Drawing.Size(78, 36)
        Me.owari.TabIndex = 5
        Me.owari.Text = "終了"
        '
        'freq_char_grf
        '
        Me.freq_char_grf.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.freq_char_grf.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.freq_char_grf.Location = New System.Drawing.Point(83, 43)
        Me.freq_char_grf.Name = "freq_char_grf"
        Me.freq_char_grf.Size = New System.Drawing.Size(78, 36)
        Me.freq_char_grf.TabIndex = 4
        Me.freq_char_grf.Text = "インピーダンス周波数特性"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileOpen, Me.MenuItem3, Me.mnuFileSaveAs, Me.MenuItem6, Me.mnuFileExit})
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Index = 0
        Me.mnuFileOpen.Text = "開く(&O)"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Index = 2
        Me.mnuFileSaveAs.Text = "名前を付けて保存(&A)"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "-"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 4
        Me.mnuFileExit.Text = "終了(&X)"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditCopy})
        Me.mnuEdit.Text = "編集(&E)"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Index = 0
        Me.mnuEditCopy.Text = "クリップボードにコピー(&C)"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpIndex, Me.mnuHelpAbout})
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'mnuHelpIndex
        '
        Me.mnuHelpIndex.Index = 0
        Me.mnuHelpIndex.Text = "目次(&C)..."
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 1
        Me.mnuHelpAbout.Text = "バージョン情報(&A)..."
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(683, 390)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "電気回路インピーダンスの周波数特性　Ｖｅｒ．２．０１"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        CType(Me.freq_inp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents imp_ig_lbl As System.Windows.Forms.Label
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents abs_imp_unit As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents freq_inp As System.Windows.Forms.NumericUpDown
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents deg_lbl As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents imp_calc As System.Windows.Forms.Button
    Friend WithEvents abs_imp_lbl As System.Windows.Forms.Label
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_z_a As System.Windows.Forms.Label
    Friend WithEvents mnuEditCopy As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents clear As System.Windows.Forms.Button
    Friend WithEvents owari As System.Windows.Forms.Button
    Friend WithEvents freq_char_grf As System.Windows.Forms.Button
    Friend WithEvents kyosu_unit As System.Windows.Forms.Label
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_z_c As System.Windows.Forms.Label
    Friend WithEvents imp_rl_lbl As System.Windows.Forms.Label
    Friend WithEvents imp_rl_unit As System.Windows.Forms.Label
    Friend WithEvents mnuHelpIndex As System.Windows.Forms.MenuItem
    Friend WithEvents isou_kaku As System.Windows.Forms.Label
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.MenuItem

    Friend WithEvents imp_ig_unit As System.Windows.Forms.Label
    Friend WithEvents freq_unit As System.Windows.Forms.ComboBox

End Class
