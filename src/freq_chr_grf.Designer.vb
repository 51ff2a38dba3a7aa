Partial Class freq_chr_grf
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grf_back As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ImpGrf As System.Windows.Forms.PictureBox
    Friend WithEvents PhaseGrf As System.Windows.Forms.PictureBox
    Friend WithEvents ImpScl As System.Windows.Forms.PictureBox
    Friend WithEvents PhaseScl As System.Windows.Forms.PictureBox
    Friend WithEvents FreqScl As System.Windows.Forms.PictureBox
    Friend WithEvents ImpTitle As System.Windows.Forms.Label
    Friend WithEvents PhaseTitle As System.Windows.Forms.Label
    Friend WithEvents hscalepl As System.Windows.Forms.Panel
    Friend WithEvents hscale80 As System.Windows.Forms.RadioButton
    Friend WithEvents hscale40 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents HF_POS As System.Windows.Forms.Button
    Friend WithEvents LF_POS As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents H_POS_PL As System.Windows.Forms.Panel
    Friend WithEvents Imp_V_Range_PL As System.Windows.Forms.Panel
    Friend WithEvents Phs_V_Range_PL As System.Windows.Forms.Panel
    Friend WithEvents Phs_V_POS_PL As System.Windows.Forms.Panel
    Friend WithEvents Imp_V_POS_PL As System.Windows.Forms.Panel
    Friend WithEvents Imp_Range80 As System.Windows.Forms.RadioButton
    Friend WithEvents Imp_Range120 As System.Windows.Forms.RadioButton
    Friend WithEvents Phs_Range120 As System.Windows.Forms.RadioButton
    Friend WithEvents Phs_Range180 As System.Windows.Forms.RadioButton
    Friend WithEvents Down_Phs_Pos As System.Windows.Forms.Button
    Friend WithEvents Up_Phs_Pos As System.Windows.Forms.Button
    Friend WithEvents Down_Imp_Pos As System.Windows.Forms.Button
    Friend WithEvents Up_Imp_Pos As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrintPageSetup As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrintReturn As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrintPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditCopy As System.Windows.Forms.MenuItem

    ' メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(freq_chr_grf))
        Me.grf_back = New System.Windows.Forms.PictureBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.ImpGrf = New System.Windows.Forms.PictureBox
        Me.PhaseGrf = New System.Windows.Forms.PictureBox
        Me.ImpScl = New System.Windows.Forms.PictureBox
        Me.PhaseScl = New System.Windows.Forms.PictureBox
        Me.FreqScl = New System.Windows.Forms.PictureBox
        Me.ImpTitle = New System.Windows.Forms.Label
        Me.PhaseTitle = New System.Windows.Forms.Label
        Me.hscalepl = New System.Windows.Forms.Panel
        Me.hscale80 = New System.Windows.Forms.RadioButton
        Me.hscale40 = New System.Windows.Forms.RadioButton
        Me.H_POS_PL = New System.Windows.Forms.Panel
        Me.HF_POS = New System.Windows.Forms.Button
        Me.LF_POS = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Imp_V_Range_PL = New System.Windows.Forms.Panel
        Me.Imp_Range80 = New System.Windows.Forms.RadioButton
        Me.Imp_Range120 = New System.Windows.Forms.RadioButton
        Me.Phs_V_Range_PL = New System.Windows.Forms.Panel
        Me.Phs_Range120 = New System.Windows.Forms.RadioButton
        Me.Phs_Range180 = New System.Windows.Forms.RadioButton
        Me.Phs_V_POS_PL = New System.Windows.Forms.Panel
        Me.Down_Phs_Pos = New System.Windows.Forms.Button
        Me.Up_Phs_Pos = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Imp_V_POS_PL = New System.Windows.Forms.Panel
        Me.Down_Imp_Pos = New System.Windows.Forms.Button
        Me.Up_Imp_Pos = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuPrint = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuPrintPageSetup = New System.Windows.Forms.MenuItem
        Me.mnuPrintPreview = New System.Windows.Forms.MenuItem
        Me.mnuPrintPrint = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuPrintReturn = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuEditCopy = New System.Windows.Forms.MenuItem
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.hscalepl.SuspendLayout()
        Me.H_POS_PL.SuspendLayout()
        Me.Imp_V_Range_PL.SuspendLayout()
        Me.Phs_V_Range_PL.SuspendLayout()
        Me.Phs_V_POS_PL.SuspendLayout()
        Me.Imp_V_POS_PL.SuspendLayout()
        Me.SuspendLayout()
        '
        'grf_back
        '
        Me.grf_back.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.grf_back.Location = New System.Drawing.Point(0, 0)
        Me.grf_back.Name = "grf_back"
        Me.grf_back.Size = New System.Drawing.Size(900, 750)
        Me.grf_back.TabIndex = 0
        Me.grf_back.TabStop = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(776, 648)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 32)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "回路図に戻る"
        '
        'ImpGrf
        '
        Me.ImpGrf.BackColor = System.Drawing.Color.FromArgb(50, 50, 170)
        Me.ImpGrf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImpGrf.Location = New System.Drawing.Point(104, 24)
        Me.ImpGrf.Name = "ImpGrf"
        Me.ImpGrf.Size = New System.Drawing.Size(672, 288)
        Me.ImpGrf.TabIndex = 2
        Me.ImpGrf.TabStop = False
        '
        'PhaseGrf
        '
        Me.PhaseGrf.BackColor = System.Drawing.Color.FromArgb(50, 50, 170)
        Me.PhaseGrf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PhaseGrf.Location = New System.Drawing.Point(104, 312)
        Me.PhaseGrf.Name = "PhaseGrf"
        Me.PhaseGrf.Size = New System.Drawing.Size(672, 288)
        Me.PhaseGrf.TabIndex = 3
        Me.PhaseGrf.TabStop = False
        '
        'ImpScl
        '
        Me.ImpScl.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.ImpScl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImpScl.Location = New System.Drawing.Point(72, 24)
        Me.ImpScl.Name = "ImpScl"
        Me.ImpScl.Size = New System.Drawing.Size(32, 288)
        Me.ImpScl.TabIndex = 4
        Me.ImpScl.TabStop = False
        '
        'PhaseScl
        '
        Me.PhaseScl.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.PhaseScl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PhaseScl.Location = New System.Drawing.Point(72, 312)
        Me.PhaseScl.Name = "PhaseScl"
        Me.PhaseScl.Size = New System.Drawing.Size(32, 288)
        Me.PhaseScl.TabIndex = 5
        Me.PhaseScl.TabStop = False
        '
        'FreqScl
        '
        Me.FreqScl.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.FreqScl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FreqScl.Location = New System.Drawing.Point(104, 600)
        Me.FreqScl.Name = "FreqScl"
        Me.FreqScl.Size = New System.Drawing.Size(672, 32)
        Me.FreqScl.TabIndex = 6
        Me.FreqScl.TabStop = False
        '
        'ImpTitle
        '
        Me.ImpTitle.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.ImpTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImpTitle.Font = New System.Drawing.Font("Lucida Sans Unicode", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImpTitle.Location = New System.Drawing.Point(48, 24)
        Me.ImpTitle.Name = "ImpTitle"
        Me.ImpTitle.Size = New System.Drawing.Size(24, 80)
        Me.ImpTitle.TabIndex = 7
        Me.ImpTitle.Text = "絶対値"
        Me.ImpTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PhaseTitle
        '
        Me.PhaseTitle.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.PhaseTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PhaseTitle.Font = New System.Drawing.Font("Lucida Sans Unicode", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PhaseTitle.Location = New System.Drawing.Point(48, 312)
        Me.PhaseTitle.Name = "PhaseTitle"
        Me.PhaseTitle.Size = New System.Drawing.Size(24, 80)
        Me.PhaseTitle.TabIndex = 8
        Me.PhaseTitle.Text = "位相角"
        Me.PhaseTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'hscalepl
        '
        Me.hscalepl.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.hscalepl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.hscalepl.Controls.Add(Me.hscale80)
        Me.hscalepl.Controls.Add(Me.hscale40)
        Me.hscalepl.Location = New System.Drawing.Point(560, 648)
        Me.hscalepl.Name = "hscalepl"
        Me.hscalepl.Size = New System.Drawing.Size(104, 32)
        Me.hscalepl.TabIndex = 9
        '
        'hscale80
        '
        Me.hscale80.Appearance = System.Windows.Forms.Appearance.Button
        Me.hscale80.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.hscale80.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.hscale80.Location = New System.Drawing.Point(52, 0)
        Me.hscale80.Name = "hscale80"
        Me.hscale80.Size = New System.Drawing.Size(52, 32)
        Me.hscale80.TabIndex = 1
        Me.hscale80.Text = "80dB"
        Me.hscale80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'hscale40
        '
        Me.hscale40.Appearance = System.Windows.Forms.Appearance.Button
        Me.hscale40.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.hscale40.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.hscale40.Location = New System.Drawing.Point(0, 0)
        Me.hscale40.Name = "hscale40"
        Me.hscale40.Size = New System.Drawing.Size(52, 32)
        Me.hscale40.TabIndex = 0
        Me.hscale40.Text = "40dB"
        Me.hscale40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'H_POS_PL
        '
        Me.H_POS_PL.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.H_POS_PL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.H_POS_PL.Controls.Add(Me.HF_POS)
        Me.H_POS_PL.Controls.Add(Me.LF_POS)
        Me.H_POS_PL.Location = New System.Drawing.Point(392, 648)
        Me.H_POS_PL.Name = "H_POS_PL"
        Me.H_POS_PL.Size = New System.Drawing.Size(104, 32)
        Me.H_POS_PL.TabIndex = 10
        '
        'HF_POS
        '
        Me.HF_POS.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.HF_POS.BackgroundImage = CType(resources.GetObject("HF_POS.BackgroundImage"), System.Drawing.Image)
        Me.HF_POS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HF_POS.Location = New System.Drawing.Point(52, 0)
        Me.HF_POS.Name = "HF_POS"
        Me.HF_POS.Size = New System.Drawing.Size(52, 32)
        Me.HF_POS.TabIndex = 1
        '
        'LF_POS
        '
        Me.LF_POS.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.LF_POS.BackgroundImage = CType(resources.GetObject("LF_POS.BackgroundImage"), System.Drawing.Image)
        Me.LF_POS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LF_POS.Location = New System.Drawing.Point(0, 0)
        Me.LF_POS.Name = "LF_POS"
        Me.LF_POS.Size = New System.Drawing.Size(52, 32)
        Me.LF_POS.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(560, 632)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Ｆｒｅｑ．Ｒａｎｇｅ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.Location = New System.Drawing.Point(480, 672)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(52, 32)
        Me.Button3.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(392, 632)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = " Ｐｏｓｉｔｉｏｎ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Imp_V_Range_PL
        '
        Me.Imp_V_Range_PL.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Imp_V_Range_PL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Imp_V_Range_PL.Controls.Add(Me.Imp_Range80)
        Me.Imp_V_Range_PL.Controls.Add(Me.Imp_Range120)
        Me.Imp_V_Range_PL.Location = New System.Drawing.Point(800, 232)
        Me.Imp_V_Range_PL.Name = "Imp_V_Range_PL"
        Me.Imp_V_Range_PL.Size = New System.Drawing.Size(52, 64)
        Me.Imp_V_Range_PL.TabIndex = 16
        '
        'Imp_Range80
        '
        Me.Imp_Range80.Appearance = System.Windows.Forms.Appearance.Button
        Me.Imp_Range80.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.Imp_Range80.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Imp_Range80.Location = New System.Drawing.Point(0, 0)
        Me.Imp_Range80.Name = "Imp_Range80"
        Me.Imp_Range80.Size = New System.Drawing.Size(52, 32)
        Me.Imp_Range80.TabIndex = 1
        Me.Imp_Range80.Text = "80dB"
        Me.Imp_Range80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Imp_Range120
        '
        Me.Imp_Range120.Appearance = System.Windows.Forms.Appearance.Button
        Me.Imp_Range120.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.Imp_Range120.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Imp_Range120.Location = New System.Drawing.Point(0, 32)
        Me.Imp_Range120.Name = "Imp_Range120"
        Me.Imp_Range120.Size = New System.Drawing.Size(52, 32)
        Me.Imp_Range120.TabIndex = 0
        Me.Imp_Range120.Text = "120dB"
        Me.Imp_Range120.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Phs_V_Range_PL
        '
        Me.Phs_V_Range_PL.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Phs_V_Range_PL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Phs_V_Range_PL.Controls.Add(Me.Phs_Range120)
        Me.Phs_V_Range_PL.Controls.Add(Me.Phs_Range180)
        Me.Phs_V_Range_PL.Location = New System.Drawing.Point(800, 520)
        Me.Phs_V_Range_PL.Name = "Phs_V_Range_PL"
        Me.Phs_V_Range_PL.Size = New System.Drawing.Size(52, 64)
        Me.Phs_V_Range_PL.TabIndex = 17
        '
        'Phs_Range120
        '
        Me.Phs_Range120.Appearance = System.Windows.Forms.Appearance.Button
        Me.Phs_Range120.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.Phs_Range120.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Phs_Range120.Location = New System.Drawing.Point(0, 0)
        Me.Phs_Range120.Name = "Phs_Range120"
        Me.Phs_Range120.Size = New System.Drawing.Size(52, 32)
        Me.Phs_Range120.TabIndex = 1
        Me.Phs_Range120.Text = "120°"
        Me.Phs_Range120.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Phs_Range180
        '
        Me.Phs_Range180.Appearance = System.Windows.Forms.Appearance.Button
        Me.Phs_Range180.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.Phs_Range180.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Phs_Range180.Location = New System.Drawing.Point(0, 32)
        Me.Phs_Range180.Name = "Phs_Range180"
        Me.Phs_Range180.Size = New System.Drawing.Size(52, 32)
        Me.Phs_Range180.TabIndex = 0
        Me.Phs_Range180.Text = "180°"
        Me.Phs_Range180.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Phs_V_POS_PL
        '
        Me.Phs_V_POS_PL.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Phs_V_POS_PL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Phs_V_POS_PL.Controls.Add(Me.Down_Phs_Pos)
        Me.Phs_V_POS_PL.Controls.Add(Me.Up_Phs_Pos)
        Me.Phs_V_POS_PL.Location = New System.Drawing.Point(800, 416)
        Me.Phs_V_POS_PL.Name = "Phs_V_POS_PL"
        Me.Phs_V_POS_PL.Size = New System.Drawing.Size(52, 64)
        Me.Phs_V_POS_PL.TabIndex = 18
        '
        'Down_Phs_Pos
        '
        Me.Down_Phs_Pos.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.Down_Phs_Pos.BackgroundImage = CType(resources.GetObject("Down_Phs_Pos.BackgroundImage"), System.Drawing.Image)
        Me.Down_Phs_Pos.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Down_Phs_Pos.Location = New System.Drawing.Point(0, 32)
        Me.Down_Phs_Pos.Name = "Down_Phs_Pos"
        Me.Down_Phs_Pos.Size = New System.Drawing.Size(52, 32)
        Me.Down_Phs_Pos.TabIndex = 1
        '
        'Up_Phs_Pos
        '
        Me.Up_Phs_Pos.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.Up_Phs_Pos.BackgroundImage = CType(resources.GetObject("Up_Phs_Pos.BackgroundImage"), System.Drawing.Image)
        Me.Up_Phs_Pos.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Up_Phs_Pos.Location = New System.Drawing.Point(0, 0)
        Me.Up_Phs_Pos.Name = "Up_Phs_Pos"
        Me.Up_Phs_Pos.Size = New System.Drawing.Size(52, 32)
        Me.Up_Phs_Pos.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(796, 400)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Ｐｏｓｉｔｉｏｎ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Imp_V_POS_PL
        '
        Me.Imp_V_POS_PL.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Imp_V_POS_PL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Imp_V_POS_PL.Controls.Add(Me.Down_Imp_Pos)
        Me.Imp_V_POS_PL.Controls.Add(Me.Up_Imp_Pos)
        Me.Imp_V_POS_PL.Location = New System.Drawing.Point(800, 128)
        Me.Imp_V_POS_PL.Name = "Imp_V_POS_PL"
        Me.Imp_V_POS_PL.Size = New System.Drawing.Size(52, 64)
        Me.Imp_V_POS_PL.TabIndex = 20
        '
        'Down_Imp_Pos
        '
        Me.Down_Imp_Pos.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.Down_Imp_Pos.BackgroundImage = CType(resources.GetObject("Down_Imp_Pos.BackgroundImage"), System.Drawing.Image)
        Me.Down_Imp_Pos.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Down_Imp_Pos.Location = New System.Drawing.Point(0, 32)
        Me.Down_Imp_Pos.Name = "Down_Imp_Pos"
        Me.Down_Imp_Pos.Size = New System.Drawing.Size(52, 32)
        Me.Down_Imp_Pos.TabIndex = 1
        '
        'Up_Imp_Pos
        '
        Me.Up_Imp_Pos.BackColor = System.Drawing.Color.FromArgb(160, 180, 120)
        Me.Up_Imp_Pos.BackgroundImage = CType(resources.GetObject("Up_Imp_Pos.BackgroundImage"), System.Drawing.Image)
        Me.Up_Imp_Pos.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Up_Imp_Pos.Location = New System.Drawing.Point(0, 0)
        Me.Up_Imp_Pos.Name = "Up_Imp_Pos"
        Me.Up_Imp_Pos.Size = New System.Drawing.Size(52, 32)
        Me.Up_Imp_Pos.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(796, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Ｐｏｓｉｔｉｏｎ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(796, 216)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Imp.Range"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(192, 220, 144)
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(796, 504)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Phs.Range"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(792, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 24)
        Me.Label7.TabIndex = 24
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(792, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 24)
        Me.Label8.TabIndex = 25
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(792, 320)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 24)
        Me.Label9.TabIndex = 26
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(792, 344)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 24)
        Me.Label10.TabIndex = 27
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPrint, Me.mnuEdit})
        '
        'mnuPrint
        '
        Me.mnuPrint.Index = 0
        Me.mnuPrint.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.mnuPrintPageSetup, Me.mnuPrintPreview, Me.mnuPrintPrint, Me.MenuItem6, Me.mnuPrintReturn})
        Me.mnuPrint.Text = "印刷関連(&P)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "-"
        '
        'mnuPrintPageSetup
        '
        Me.mnuPrintPageSetup.Index = 1
        Me.mnuPrintPageSetup.Text = "ページ設定(&U)..."
        '
        'mnuPrintPreview
        '
        Me.mnuPrintPreview.Index = 2
        Me.mnuPrintPreview.Text = "印刷プレビュー(&V)..."
        '
        'mnuPrintPrint
        '
        Me.mnuPrintPrint.Index = 3
        Me.mnuPrintPrint.Text = "印刷(&P)..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.Text = "-"
        '
        'mnuPrintReturn
        '
        Me.mnuPrintReturn.Index = 5
        Me.mnuPrintReturn.Text = "回路図に戻る(&X)"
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
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Location = New System.Drawing.Point(66, 87)
        Me.PrintPreviewDialog1.MinimumSize = New System.Drawing.Size(375, 250)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        Me.PrintPreviewDialog1.Visible = False
        '
        'freq_chr_grf
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(894, 697)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Imp_V_POS_PL)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Phs_V_POS_PL)
        Me.Controls.Add(Me.Phs_V_Range_PL)
        Me.Controls.Add(Me.Imp_V_Range_PL)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.H_POS_PL)
        Me.Controls.Add(Me.hscalepl)
        Me.Controls.Add(Me.PhaseTitle)
        Me.Controls.Add(Me.ImpTitle)
        Me.Controls.Add(Me.FreqScl)
        Me.Controls.Add(Me.PhaseScl)
        Me.Controls.Add(Me.ImpScl)
        Me.Controls.Add(Me.PhaseGrf)
        Me.Controls.Add(Me.ImpGrf)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.grf_back)
        Me.Controls.Add(Me.Button3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "freq_chr_grf"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "インピーダンスの周波数特性グラフ"
        Me.hscalepl.ResumeLayout(False)
        Me.H_POS_PL.ResumeLayout(False)
        Me.Imp_V_Range_PL.ResumeLayout(False)
        Me.Phs_V_Range_PL.ResumeLayout(False)
        Me.Phs_V_POS_PL.ResumeLayout(False)
        Me.Imp_V_POS_PL.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
