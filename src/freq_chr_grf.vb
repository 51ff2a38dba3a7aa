''' <summary>
''' Displays and prints the frequency response that the owning Form1 calculates: impedance magnitude
''' on log-log axes and phase angle on semi-log axes, with scale panels beside and below the plots.
''' Each plot's Paint handler first draws a grid, which also sets f_end from f_start and the chosen
''' span. It then sweeps about 500 logarithmically spaced frequencies, writing each into Form1,
''' asking it to calculate and reading the result back. The range radio buttons and step buttons
''' change only shared fields and refresh the affected panels. Mouse handlers turn the pointer
''' position back into readout labels, and PrintDocument1 repeats the same layout on one page.
''' </summary>
Public Class freq_chr_grf

    ''' <summary>
    ''' Calls the base constructor, then InitializeComponent, which creates the panels, labels and
    ''' dialogs that every handler below uses; anything that touches a control has to come after
    ''' that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'この初期化の後で初期化を追加
    End Sub

    ''' <summary>
    ''' Frequency span selector: 0 shows two decades (f_end = 100·f_start, width/2 per decade) and 1
    ''' shows four (f_end = 10000·f_start, width/4 per decade). Every grid, curve, scale and mouse
    ''' routine branches on 0 and 1 only.
    ''' </summary>
    Public bdhsclno As Integer = 1
    ''' <summary>
    ''' Impedance range selector: 0 spreads four decades above g_start over the panel height and 1
    ''' spreads six, one grid band per decade.
    ''' </summary>
    Public impsclno As Integer = 1
    ''' <summary>
    ''' Phase range selector: 0 covers 120 degrees above p_start and 1 covers 180, in grid bands of
    ''' 30 degrees.
    ''' </summary>
    Public phssclno As Integer = 1

    ''' <summary>
    ''' Scratch bounds for the axis loops; every grid and scale routine assigns them again before
    ''' use, so they carry nothing from one paint to the next.
    ''' </summary>
    Public xmin As Single
    Public xmax As Single
    Public y0min As Single
    Public y0max As Single
    Public y1min As Single
    Public y1max As Single
    ''' <summary>
    ''' Frequency grid counter. It steps 1..9, then 10..90, 100..900 and so on, so Math.Log10(XX) is
    ''' the tick's offset in decades from the left edge. While it runs, f is kept equal to
    ''' XX·f_start.
    ''' </summary>
    Public XX As Double
    Public lxmax As Double
    Public lx As Single
    ''' <summary>
    ''' Counter for horizontal grid lines and scale labels. The screen loops use this form field
    ''' through With Me instead of a local, so every paint changes it.
    ''' </summary>
    Public YY As Single
    ''' <summary>
    ''' Current frequency for sweeps and label loops. Every grid, scale and curve routine overwrites
    ''' it, so the initial 60 is replaced on the first paint. The sweeps copy it into Form1's own f
    ''' before each calculation.
    ''' </summary>
    Public f As Double = 60
    Public frq As String
    ''' <summary>
    ''' Constant ratio between successive sweep frequencies, (f_end/f_start)^(1/500), recomputed at
    ''' the start of each sweep.
    ''' </summary>
    Public df As Double
    ''' <summary>
    ''' Position of f_start in the decade table used by LF_POS_Click and HF_POS_Click: f_start =
    ''' 10^(freqno − 3). Index 5 is 100 Hz, and the end indexes 1 and 11 hold 0.01 and 1e8.
    ''' </summary>
    Dim freqno As Integer
    Public f_start As Double
    ''' <summary>
    ''' End of the sweep, recomputed from f_start by whichever grid, scale or print layout routine
    ''' ran last. The curve routines read it, so they must run after a grid routine in the same
    ''' paint or print pass.
    ''' </summary>
    Public f_end As Double
    ''' <summary>
    ''' Position of g_start in its table: g_start = 10^(gnno − 3). Index 5 is 100 Ω, index 1 is 0.01
    ''' and index 8 is 100000.
    ''' </summary>
    Dim gnno As Integer
    Public g_start As Double
    ''' <summary>
    ''' Top of the impedance axis, g_start·10^4 or g_start·10^6. Only the scale and print routines
    ''' set it.
    ''' </summary>
    Public g_end As Double
    ''' <summary>
    ''' Position of p_start in its table: p_start = 30·(phno − 5) degrees. Index 5 is 0 and index 1
    ''' is −120.
    ''' </summary>
    Dim phno As Integer
    Public p_start As Double
    ''' <summary>
    ''' Top of the phase axis, p_start + 120 or p_start + 180, set by the phase scale and print
    ''' routines.
    ''' </summary>
    Public p_end As Double
    ''' <summary>
    ''' Impedance magnitude and phase angle last read back from Form1 during a sweep.
    ''' </summary>
    Public abs_imp As Double
    Public isou As Double
    ''' <summary>
    ''' Lock state of the impedance readout. While True, mouse movement puts back the stored
    ''' lkipfq/lkip text instead of tracking the pointer, and leaving the panel does not hide the
    ''' labels.
    ''' </summary>
    Dim lkimpflg As Boolean
    ''' <summary>
    ''' Lock state of the phase readout; it works the same way with lkphfq/lkph and Label9/Label10.
    ''' </summary>
    Dim lkphflg As Boolean
    ''' <summary>
    ''' Label texts captured by the last click on each panel: frequency and impedance from ImpGrf,
    ''' frequency and phase from PhaseGrf.
    ''' </summary>
    Dim lkipfq, lkip, lkphfq, lkph As String

    ''' <summary>
    ''' Screen drawing tools: yellow grid lines, red curves, and one font for all on-screen scale
    ''' text.
    ''' </summary>
    Dim pen As New Pen(Color.Yellow, 1)
    Dim grfpen As New Pen(Color.Red, 1)
    Dim fnt As New Font("ＭＳ Ｐゴシック", 11)
    ''' <summary>
    ''' Print counterparts: black grid, red curves and a slightly larger font for the page.
    ''' </summary>
    Dim prnpen As New Pen(Color.Black, 1)
    Dim prngrfpen As New Pen(Color.Red, 1)
    Dim prnfnt As New Font("ＭＳ Ｐゴシック", 12)

    ''' <summary>
    ''' Sets starting indexes that match the step tables (freqno 5 ↔ 100 Hz, gnno 5 ↔ 100 Ω, phno 5
    ''' ↔ 0°), so the first Up or Down click moves one step from what is shown. If checking the
    ''' radio buttons changes their state, their CheckedChanged handlers assign the same scale
    ''' numbers and refresh the panels.
    ''' </summary>
    Private Sub freq_chr_grf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        freqno = 5
        f_start = 100
        gnno = 5
        g_start = 100
        phno = 5
        p_start = 0

        '周波数軸の初期値
        bdhsclno = 1
        hscale80.Checked = True

        'インピーダンスの初期値設定
        impsclno = 1
        Imp_Range120.Checked = True

        '位相角の初期値設定
        phssclno = 1
        Phs_Range180.Checked = True

        '印刷関連での初期設定

        With PageSetupDialog1
            '余白部分を設定できるか？(True or False)  
            .AllowMargins = True
            '縦横関連を選択可能か？
            .AllowOrientation = True
            'すべてのページ設定項目を設定可能か?
            .AllowPaper = True
            'プリンタの選択を表示するボタンを表示するかを設定する 
            .AllowPrinter = True
            'どのPrintDocumentを使用するか？ 
            .Document = PrintDocument1
            '左,上,右,下への最小余白量を設定する  
            .MinMargins = New Drawing.Printing.Margins(300, 200, 200, 200)
            '「ヘルプ」ボタンを表示するかを設定する   
            .ShowHelp = False
            '[ネットワーク...]ボタンを表示するかを設定する   
            .ShowNetwork = True

        End With

        ' Every dialog here points at PrintDocument1, so the page settings and printer chosen are
        ' what the preview and the printout use. PrintPage lays the page out from e.MarginBounds.
        ' The minimum margins set above are in hundredths of an inch, and the print routines draw
        ' axis numbers to the left of the left margin edge.
        With PrintDialog1
            '印刷ボタンを押したときファイルに出力するか設定する   
            .AllowPrintToFile = True
            '印刷範囲を変更可能にするか設定する 
            .AllowSelection = True
            'すべてのページが選択可能かを設定する   
            .AllowSomePages = True
            'ファイルに出力されるデータ 
            .Document = PrintDocument1
            '「ファイルへ出力」チェックボックスがチェックされているかを設定する 
            .PrintToFile = False
            '[ネットワーク...]ボタンが表示されるかを設定する   
            .ShowNetwork = True

        End With
        'タイトルバーに表示するタイトル 
        PrintDocument1.DocumentName = "f-Char-Print"

        '画面の真ん中に表示されるようにする 
        PrintPreviewDialog1.StartPosition = FormStartPosition.CenterScreen
        '設定する高さ 
        PrintPreviewDialog1.Height = 750
        '設定する幅   
        PrintPreviewDialog1.Width = 900
        'Print対象のPrintDocumentの指定  
        PrintPreviewDialog1.Document = PrintDocument1

    End Sub

#Region "インピーダンス周波数特性のパネルに点を表示する."
    ''' <summary>
    ''' The grid goes first because imp_grfbdh0/1 set f_end, which impgrfdsp then sweeps. The whole
    ''' panel is redrawn on every paint, including each Refresh from the range, span and step
    ''' buttons.
    ''' </summary>
    Private Sub ImpGrf_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ImpGrf.Paint
        If bdhsclno = 0 Then
            imp_grfbdh0(e)
        ElseIf bdhsclno = 1 Then
            imp_grfbdh1(e)
        End If
        impgrfdsp(e)
    End Sub

    ''' <summary>
    ''' Two-decade grid: vertical lines at log10(XX)·width/2 and 4 or 6 equal horizontal bands,
    ''' depending on impsclno. Example: XX = 2 gives 0.301·width/2 ≈ 0.15·width, and XX = 100 gives
    ''' the right edge.
    ''' </summary>
    Private Sub imp_grfbdh0(ByVal e As System.Windows.Forms.PaintEventArgs)
        '周波数が１００ｈｚ～１０ｋにおけるインピーダンスの変化を表示する
        Dim width, height As Single
        width = ImpGrf.Width
        height = ImpGrf.Height
        '罫線を引く
        e.Graphics.DrawRectangle(pen, 0, 0, width, height)
        '横軸　周波数軸の目盛
        f_end = 100 * f_start
        xmin = 0
        xmax = 2
        lxmax = 10 ^ xmax
        XX = 1
        f = f_start
        ' The loop includes XX = 100, so the last line falls on the right edge. Steps of 1 below
        ' 10 and of 10 above give 19 lines, the first at x = 0.
        Do While XX <= lxmax
            lx = Math.Log10(XX)
            '横軸に引く線の位置
            e.Graphics.DrawLine(pen, lx * width / 2, 0, lx * width / 2, height)
            ' Each branch adds to f the same multiple of f_start that it adds to XX, keeping f =
            ' XX·f_start. FreqScl_Paint uses the same stepping to label these lines.
            If XX < 10 Then
                XX = XX + 1
                f = f + f_start
            ElseIf XX >= 10 Then
                XX = XX + 10
                f = f + 10 * f_start
            End If
        Loop
        ' One horizontal band per impedance decade. The For loop includes both ends, so 5 or 7
        ' lines are drawn, counting the top and bottom edges.
        If impsclno = 0 Then
            '縦軸 インピーダンスに対する軸上の目盛
            y0min = 0
            y0max = 4
            With Me
                For .YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(pen, 0, .YY * height / 4, width, .YY * height / 4)
                Next
            End With
        ElseIf impsclno = 1 Then
            '縦軸 インピーダンスに対する軸上の目盛
            y0min = 0
            y0max = 6
            With Me
                For .YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(pen, 0, .YY * height / 6, width, .YY * height / 6)
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Four-decade grid: each decade gets width/4, with nine lines per decade (1..9, 10..90,
    ''' 100..900 and 1000..9000 times f_start). Example: XX = 300 sits at log10(300)/4 ≈ 0.62 of the
    ''' width.
    ''' </summary>
    Private Sub imp_grfbdh1(ByVal e As System.Windows.Forms.PaintEventArgs)
        '周波数が１００ｈｚ～１Ｍにおけるインピーダンスの変化を表示する
        Dim width, height As Single
        width = ImpGrf.Width
        height = ImpGrf.Height
        '罫線を引く
        e.Graphics.DrawRectangle(pen, 0, 0, width, height)
        '横軸　周波数軸の目盛
        f_end = 10000 * f_start
        xmin = 0
        xmax = 4
        lxmax = 10 ^ xmax
        XX = 1
        f = f_start
        ' The strict < ends the loop after XX = 9000, so no line is drawn at 10000. The right edge
        ' comes from the rectangle, and 36 lines are drawn in all.
        Do While XX < lxmax
            lx = Math.Log10(XX)
            '横軸に引く線の位置
            e.Graphics.DrawLine(pen, lx * width / 4, 0, lx * width / 4, height)
            If XX < 10 Then
                XX = XX + 1
                f = f + f_start
            ElseIf 10 <= XX And XX < 100 Then
                XX = XX + 10
                f = f + 10 * f_start
            ElseIf 100 <= XX And XX < 1000 Then
                XX = XX + 100
                f = f + 100 * f_start
            ElseIf 1000 <= XX And XX < 10000 Then
                XX = XX + 1000
                f = f + 1000 * f_start
            End If
        Loop
        If impsclno = 0 Then
            '縦軸 インピーダンスに対する軸上の目盛
            y0min = 0
            y0max = 4
            With Me
                For .YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(pen, 0, .YY * height / 4, width, .YY * height / 4)
                Next
            End With
        ElseIf impsclno = 1 Then
            '縦軸 インピーダンスに対する軸上の目盛
            y0min = 0
            y0max = 6
            With Me
                For .YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(pen, 0, .YY * height / 6, width, .YY * height / 6)
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Draws the impedance curve as a polyline. It sweeps frequencies by the constant ratio df from
    ''' f_start to f_end, asks Form1 for |Z| at each and joins consecutive points in log-log
    ''' coordinates that match the grid just drawn.
    ''' </summary>
    Private Sub impgrfdsp(ByVal e As System.Windows.Forms.PaintEventArgs)
        '周波数が100hz～100kにおけるインピーダンスの変化を点で表示する
        On Error GoTo err1
        Dim j As Integer
        Dim x, y, logf, logabs_imp As Single
        Dim ox, oy As Single

        j = 500
        ' Ratio for 500 equal steps in log frequency. Two decades from 100 Hz give df = 10^(2/500)
        ' ≈ 1.0093, and four give 10^(4/500) ≈ 1.0186. Because f is multiplied again and again,
        ' floating-point rounding decides whether the last sample lands exactly on f_end.
        df = 10 ^ (Math.Log10(f_end / f_start) / j)
        f = f_start
        Do While f <= f_end
            '横軸の周波数値の計算
            logf = Math.Log10(f)
            'インピーダンス値を求める
            ''Owner　は、Form1である.
            With CType(Owner, Form1)
                ' Owner has to be the Form1 that opened this window. f is written into its field,
                ' impgrfcal is called, and the result is then read back from its abs_imp, so these
                ' steps must stay in this order.
                .f = f
                .impgrfcal()
            End With
            abs_imp = CType(Owner, Form1).abs_imp
            'インピーダンス値の計算 
            logabs_imp = Math.Log10(abs_imp)
            ' f equals f_start only before the first multiplication by df, so the first sample
            ' only sets the start point (left edge, height from |Z|). Each later sample draws a
            ' segment from the previous point.
            If f = f_start Then
                '縦軸の数値　絶対値　0オームにおける位置
                If impsclno = 0 Then
                    ' Vertical mapping: each decade above g_start takes height/4 (impsclno 0) or
                    ' height/6 (1), measured up from the bottom edge. Example: impsclno 0, g_start
                    ' = 100 and |Z| = 1000 give a log difference of 1, so oy = height − height/4.
                    oy = ImpGrf.Height - (logabs_imp - Math.Log10(g_start)) * (ImpGrf.Height / 4)
                ElseIf impsclno = 1 Then
                    oy = ImpGrf.Height - (logabs_imp - Math.Log10(g_start)) * (ImpGrf.Height / 6)
                End If
                '横軸の数値　絶対値　0オームにおける位置
                ox = 0
            Else
                ' Horizontal mapping uses the grid's per-decade width, width/2 for two decades and
                ' width/4 for four. Example: bdhsclno 1, f_start = 100 and f = 10000 give x =
                ' 2·width/4, the middle of the panel. Points outside the impedance range fall
                ' beyond the panel edges.
                If bdhsclno = 0 And impsclno = 0 Then
                    '横軸の位置 
                    x = (logf - Math.Log10(f_start)) * (ImpGrf.Width / 2)
                    '縦軸の位置
                    y = ImpGrf.Height - (logabs_imp - Math.Log10(g_start)) * (ImpGrf.Height / 4)
                ElseIf bdhsclno = 0 And impsclno = 1 Then
                    '横軸の位置 
                    x = (logf - Math.Log10(f_start)) * (ImpGrf.Width / 2)
                    '縦軸の位置
                    y = ImpGrf.Height - (logabs_imp - Math.Log10(g_start)) * (ImpGrf.Height / 6)
                ElseIf bdhsclno = 1 And impsclno = 0 Then
                    '横軸の位置 
                    x = (logf - Math.Log10(f_start)) * (ImpGrf.Width / 4)
                    '縦軸の位置
                    y = ImpGrf.Height - (logabs_imp - Math.Log10(g_start)) * (ImpGrf.Height / 4)
                ElseIf bdhsclno = 1 And impsclno = 1 Then
                    '横軸の位置 
                    x = (logf - Math.Log10(f_start)) * (ImpGrf.Width / 4)
                    '縦軸の位置
                    y = ImpGrf.Height - (logabs_imp - Math.Log10(g_start)) * (ImpGrf.Height / 6)
                End If
                'インピーダンスの変化曲線
                e.Graphics.DrawLine(grfpen, ox, oy, x, y)
                ' The new point becomes the start of the next segment.
                ox = x
                oy = y
            End If
            '周波数の変化 
            f = f * df
        Loop
        ' Keeps normal completion from falling into the error handler below.
        Exit Sub
' Any runtime error during the sweep jumps here. Segments already drawn stay on the panel, and the
' error text is shown in a message box with the program's title as caption.
err1:
        MessageBox.Show(Err.Description, "電気回路インピーダンスの周波数特性 Ｖｅｒ．２．０")
    End Sub

    ''' <summary>
    ''' Labels each impedance grid line with g_start·10^YY, with YY = 0 at the bottom and the top
    ''' decade at y = 0, and sets g_end. Values are divided by powers of 1000 to show plain, K, M or
    ''' G numbers. A unit text appears only beside the label whose value is exactly 10, 1000, 10^6
    ''' or 10^9.
    ''' </summary>
    Private Sub ImpScl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ImpScl.Paint
        '縦軸 インピーダンスに対する軸上の表示
        '縦軸のインピーダンス値
        If impsclno = 0 Then
            y0min = 0
            y0max = 4
            g_end = g_start * 10 ^ (y0max)
            With Me
                ' Example: impsclno 0 and g_start = 100 give labels 100, 1 (with ＫΩ under it), 10,
                ' 100 and 1 (with ＭΩ) from bottom to top, and g_end = 10^6. No label equals 10, so
                ' no Ω text appears.
                For .YY = y0min To y0max
                    If g_start * 10 ^ (.YY) < 1000 Then
                        e.Graphics.DrawString(g_start * 10 ^ (.YY), fnt, Brushes.Black, 0, (4 - .YY) * ImpScl.Height / 4)
                        If g_start * 10 ^ (.YY) = 10 Then
                            ' The Ω text goes 4 font heights above its number here and 2 in the
                            ' six-decade layout. The K, M and G texts go one font height below
                            ' their numbers.
                            e.Graphics.DrawString("　Ω", fnt, Brushes.Black, 0, (4 - .YY) * ImpScl.Height / 4 - 4 * fnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 <= g_start * 10 ^ (.YY) And g_start * 10 ^ (.YY) < 1000 ^ 2) Then
                        e.Graphics.DrawString(g_start * 10 ^ (.YY) / 1000, fnt, Brushes.Black, 0, (4 - .YY) * ImpScl.Height / 4)
                        If g_start * 10 ^ (.YY) = 1000 Then
                            e.Graphics.DrawString("ＫΩ", fnt, Brushes.Black, 0, (4 - .YY) * ImpScl.Height / 4 + fnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 2 <= g_start * 10 ^ (.YY) And g_start * 10 ^ (.YY) < 1000 ^ 3) Then
                        e.Graphics.DrawString(g_start * 10 ^ (.YY) / 1000 ^ 2, fnt, Brushes.Black, 0, (4 - .YY) * ImpScl.Height / 4)
                        If g_start * 10 ^ (.YY) = 1000 ^ 2 Then
                            e.Graphics.DrawString("ＭΩ", fnt, Brushes.Black, 0, (4 - .YY) * ImpScl.Height / 4 + fnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 3 <= g_start * 10 ^ (.YY)) Then
                        e.Graphics.DrawString(g_start * 10 ^ (.YY) / 1000 ^ 3, fnt, Brushes.Black, 0, (4 - .YY) * ImpScl.Height / 4)
                        If g_start * 10 ^ (.YY) = 1000 ^ 3 Then
                            e.Graphics.DrawString("ＧΩ", fnt, Brushes.Black, 0, (4 - .YY) * ImpScl.Height / 4 + fnt.GetHeight(e.Graphics))
                        End If
                    End If
                    '縦軸に表示する文字数字
                Next
            End With
        ElseIf impsclno = 1 Then
            '縦軸 インピーダンスに対する軸上の目盛
            y0min = 0
            y0max = 6
            g_end = g_start * 10 ^ (y0max)
            With Me
                For .YY = y0min To y0max
                    If g_start * 10 ^ (.YY) < 1000 Then
                        e.Graphics.DrawString(g_start * 10 ^ (.YY), fnt, Brushes.Black, 0, (6 - .YY) * ImpScl.Height / 6)
                        If g_start * 10 ^ (.YY) = 10 Then
                            e.Graphics.DrawString("　Ω", fnt, Brushes.Black, 0, (6 - .YY) * ImpScl.Height / 6 - 2 * fnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 <= g_start * 10 ^ (.YY) And g_start * 10 ^ (.YY) < 1000 ^ 2) Then
                        e.Graphics.DrawString(g_start * 10 ^ (.YY) / 1000, fnt, Brushes.Black, 0, (6 - .YY) * ImpScl.Height / 6)
                        If g_start * 10 ^ (.YY) = 1000 Then
                            e.Graphics.DrawString("ＫΩ", fnt, Brushes.Black, 0, (6 - .YY) * ImpScl.Height / 6 + fnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 2 <= g_start * 10 ^ (.YY) And g_start * 10 ^ (.YY) < 1000 ^ 3) Then
                        e.Graphics.DrawString(g_start * 10 ^ (.YY) / 1000 ^ 2, fnt, Brushes.Black, 0, (6 - .YY) * ImpScl.Height / 6)
                        If g_start * 10 ^ (.YY) = 1000 ^ 2 Then
                            e.Graphics.DrawString("ＭΩ", fnt, Brushes.Black, 0, (6 - .YY) * ImpScl.Height / 6 + fnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 3 <= g_start * 10 ^ (.YY)) Then
                        e.Graphics.DrawString(g_start * 10 ^ (.YY) / 1000 ^ 3, fnt, Brushes.Black, 0, (6 - .YY) * ImpScl.Height / 6)
                        If g_start * 10 ^ (.YY) = 1000 ^ 3 Then
                            e.Graphics.DrawString("ＧΩ", fnt, Brushes.Black, 0, (6 - .YY) * ImpScl.Height / 6 + fnt.GetHeight(e.Graphics))
                        End If
                    End If
                    '縦軸に表示する文字数字
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Toggles the lock and captures whatever the labels show at that moment. MouseMove has just
    ''' written the pointer's values into Label7/Label8, so locking freezes the readout at the
    ''' clicked spot. Text captured on unlock is not used, and the next lock captures again.
    ''' </summary>
    Private Sub ImpGrf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpGrf.Click
        If lkimpflg = False Then
            lkimpflg = True
        ElseIf lkimpflg = True Then
            lkimpflg = False
        End If
        lkipfq = Label7.Text
        lkip = Label8.Text
    End Sub

    ''' <summary>
    ''' Inverts the plot mappings: pointer x becomes a frequency and pointer y an impedance. Each is
    ''' scaled into a unit and rounded to one decimal, then written to Label7/Label8 unless the
    ''' readout is locked.
    ''' </summary>
    Private Sub ImpGrf_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImpGrf.MouseMove
        'カーソル用意
        ImpGrf.Cursor = Cursors.Cross
        'マウスポインタの位置に対応する値
        Dim fq As Single
        If bdhsclno = 0 Then
            ' Example: bdhsclno 0, f_start = 100 and the pointer at half the width give 10^(0.5·2
            ' + 2) = 1000, which the block below shows as " 1K"; Str puts a space before positive
            ' numbers.
            fq = 10 ^ ((e.X) / ImpGrf.Width * 2 + Math.Log10(f_start))
        ElseIf bdhsclno = 1 Then
            fq = 10 ^ ((e.X) / ImpGrf.Width * 4 + Math.Log10(f_start))
        End If
        Dim fqstr As String
        ' Unit scaling divides by 1000, 1000² or 1000³ to choose plain, K, M or G, then rounds
        ' half up to one decimal with Int(v·10 + 0.5)/10. Example: 123.46 becomes Int(1235.1)/10 =
        ' 123.5.
        If fq < 1000 Then
            fq = Int(fq * 10 + 0.5) / 10
            fqstr = Str(fq)
        ElseIf (1000 <= fq And fq < 1000 ^ 2) Then
            fq = fq / 1000
            fq = Int(fq * 10 + 0.5) / 10
            fqstr = Str(fq) & "K"
        ElseIf (1000 ^ 2 <= fq And fq < 1000 ^ 3) Then
            fq = fq / 1000 ^ 2
            fq = Int(fq * 10 + 0.5) / 10
            fqstr = Str(fq) & "M"
        ElseIf (1000 ^ 3 <= fq) Then
            fq = fq / 1000 ^ 3
            fq = Int(fq * 10 + 0.5) / 10
            fqstr = Str(fq) & "G"
        End If

        ' When unlocked, the impedance labels follow the pointer. If the phase readout is locked,
        ' its labels are made visible too, so a held phase value stays on screen while this panel
        ' is explored.
        If lkimpflg = False Then
            If lkphflg = True Then
                Label9.Visible = True
                Label10.Visible = True
            End If
            'インピーダンスの位置に対応する値
            'ラベルに出力
            Label7.Visible = True
            Label8.Visible = True

            Label7.Text = fqstr & "Hz"
            Dim imp As Double
            If impsclno = 0 Then
                ' Example: impsclno 1, g_start = 100 and the pointer halfway down give
                ' (height/2)·6/height = 3 decades, so 10^(3 + 2) = 100000, shown as " 100ＫΩ".
                imp = 10 ^ ((ImpGrf.Height - e.Y) * 4 / ImpGrf.Height + Math.Log10(g_start))
            ElseIf impsclno = 1 Then
                imp = 10 ^ ((ImpGrf.Height - e.Y) * 6 / ImpGrf.Height + Math.Log10(g_start))
            End If

            'マウスポインタの位置に対応する値
            If imp < 1000 Then
                imp = Int(imp * 10 + 0.5) / 10
                Label8.Text = Str(imp) & "Ω"
            ElseIf (1000 <= imp And imp < 1000 ^ 2) Then
                imp = imp / 1000
                imp = Int(imp * 10 + 0.5) / 10
                Label8.Text = Str(imp) & "ＫΩ"
            ElseIf (1000 ^ 2 <= imp And imp < 1000 ^ 3) Then
                imp = imp / 1000 ^ 2
                imp = Int(imp * 10 + 0.5) / 10
                Label8.Text = Str(imp) & "ＭΩ"
            ElseIf (1000 ^ 3 <= imp) Then
                imp = imp / 1000 ^ 3
                imp = Int(imp * 10 + 0.5) / 10
                Label8.Text = Str(imp) & "ＧΩ"
            End If
        ElseIf lkimpflg = True Then
            ' While locked, the captured texts are written back on every move, so the display does
            ' not follow the pointer.
            If lkphflg = True Then
                Label9.Visible = True
                Label10.Visible = True
            End If
            Label7.Text = lkipfq
            Label8.Text = lkip
        End If

    End Sub

    ''' <summary>
    ''' The labels are hidden on leaving only while unlocked, so a locked readout stays visible
    ''' after the pointer moves away.
    ''' </summary>
    Private Sub ImpGrf_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpGrf.MouseLeave
        If lkimpflg = False Then
            Label7.Visible = False
            Label8.Visible = False
        End If
    End Sub
#End Region

#Region "位相角周波数特性のパネルに点を表示する."
    ''' <summary>
    ''' Same order as ImpGrf_Paint: the grid routine sets f_end before phsgrfdsp sweeps up to it.
    ''' </summary>
    Private Sub PhaseGrf_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PhaseGrf.Paint
        If bdhsclno = 0 Then
            phs_grfbdh0(e)
        ElseIf bdhsclno = 1 Then
            phs_grfbdh1(e)
        End If
        phsgrfdsp(e)
    End Sub

    ''' <summary>
    ''' Same two-decade vertical grid as the impedance panel. The horizontal lines split the height
    ''' into 4 or 6 bands of 30 degrees each, depending on phssclno.
    ''' </summary>
    Private Sub phs_grfbdh0(ByVal e As System.Windows.Forms.PaintEventArgs)
        '周波数が１００ｈｚ～１０ｋにおける位相角の変化を表示する
        Dim width, height As Single
        width = PhaseGrf.Width
        height = PhaseGrf.Height
        '罫線を引く
        e.Graphics.DrawRectangle(pen, 0, 0, width, height)
        '横軸　周波数軸の目盛
        f_end = 100 * f_start
        xmin = 0
        xmax = 2
        lxmax = 10 ^ xmax
        XX = 1
        f = f_start
        Do While XX <= lxmax
            lx = Math.Log10(XX)
            '横軸に引く線の位置
            e.Graphics.DrawLine(pen, lx * width / 2, 0, lx * width / 2, height)
            If XX < 10 Then
                XX = XX + 1
                f = f + f_start
            ElseIf XX >= 10 Then
                XX = XX + 10
                f = f + 10 * f_start
            End If
        Loop
        If phssclno = 0 Then
            '縦軸 位相角に対する軸上の目盛
            y1min = 0
            y1max = 4
            With Me
                For .YY = y1min To y1max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(pen, 0, .YY * height / 4, width, .YY * height / 4)
                Next
            End With
        ElseIf phssclno = 1 Then
            '縦軸 位相角に対する軸上の目盛
            y1min = 0
            y1max = 6
            With Me
                For .YY = y1min To y1max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(pen, 0, .YY * height / 6, width, .YY * height / 6)
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Four-decade version of the phase grid, with the same 36 vertical lines as imp_grfbdh1 and 4
    ''' or 6 horizontal bands by phssclno.
    ''' </summary>
    Private Sub phs_grfbdh1(ByVal e As System.Windows.Forms.PaintEventArgs)
        '周波数が１００ｈｚ～１Ｍにおける位相角の変化を表示する
        Dim width, height As Single
        width = PhaseGrf.Width
        height = PhaseGrf.Height
        '罫線を引く
        e.Graphics.DrawRectangle(pen, 0, 0, width, height)
        '横軸　周波数軸の目盛
        f_end = 10000 * f_start
        xmin = 0
        xmax = 4
        lxmax = 10 ^ xmax
        XX = 1
        f = f_start
        ' As on the impedance panel, the loop stops after XX = 9000, and the right edge comes from
        ' the rectangle.
        Do While XX < lxmax
            lx = Math.Log10(XX)
            '横軸に引く線の位置
            e.Graphics.DrawLine(pen, lx * width / 4, 0, lx * width / 4, height)
            If XX < 10 Then
                XX = XX + 1
                f = f + f_start
            ElseIf 10 <= XX And XX < 100 Then
                XX = XX + 10
                f = f + 10 * f_start
            ElseIf 100 <= XX And XX < 1000 Then
                XX = XX + 100
                f = f + 100 * f_start
            ElseIf 1000 <= XX And XX < 10000 Then
                XX = XX + 1000
                f = f + 1000 * f_start
            End If
        Loop
        If phssclno = 0 Then
            '縦軸 位相角に対する軸上の目盛
            y0min = 0
            y0max = 4
            With Me
                For .YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(pen, 0, .YY * height / 4, width, .YY * height / 4)
                Next
            End With
        ElseIf phssclno = 1 Then
            '縦軸 位相角に対する軸上の目盛
            y0min = 0
            y0max = 6
            With Me
                For .YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(pen, 0, .YY * height / 6, width, .YY * height / 6)
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same 500-step ratio sweep as impgrfdsp, but the vertical axis is linear in degrees: y =
    ''' height − (isou − p_start)·height/120 or /180. Example: phssclno 0, p_start = 0 and isou = 60
    ''' give y = height/2.
    ''' </summary>
    Private Sub phsgrfdsp(ByVal e As System.Windows.Forms.PaintEventArgs)
        '周波数が100hz～100kにおける位相角の変化を点で表示する
        On Error GoTo err1
        Dim j As Integer
        Dim x, y, logf As Single
        Dim ox, oy As Single

        j = 500
        df = 10 ^ (Math.Log10(f_end / f_start) / j)
        f = f_start
        Do While f <= f_end
            '横軸の周波数値の計算
            logf = Math.Log10(f)
            '位相角を求める
            ''Owner　は、Form1である.
            With CType(Owner, Form1)
                ' Same contract with the owner as the impedance sweep: f is written into Form1,
                ' phsgrfcal is called and isou is read back afterwards.
                .f = f
                .phsgrfcal()
            End With
            isou = CType(Owner, Form1).isou
            If f = f_start Then
                '縦軸の数値　位相角　0度における位置

                If phssclno = 0 Then
                    ' Phases below p_start map below the bottom edge, and phases above p_start +
                    ' 120 (or + 180) map to negative y, so those parts of the curve fall outside
                    ' the panel.
                    oy = PhaseGrf.Height - (isou - p_start) * (PhaseGrf.Height / 120)
                ElseIf phssclno = 1 Then
                    oy = PhaseGrf.Height - (isou - p_start) * (PhaseGrf.Height / 180)
                End If
                '横軸の数値　位相角　0度における位置
                ox = 0
            Else
                ' The x mapping is identical to impgrfdsp, so a given frequency lines up on both
                ' panels.
                If bdhsclno = 0 And phssclno = 0 Then
                    '横軸の位置 
                    x = (logf - Math.Log10(f_start)) * (PhaseGrf.Width / 2)
                    '縦軸の位置
                    y = PhaseGrf.Height - (isou - p_start) * (PhaseGrf.Height / 120)
                ElseIf bdhsclno = 0 And phssclno = 1 Then
                    '横軸の位置 
                    x = (logf - Math.Log10(f_start)) * (PhaseGrf.Width / 2)
                    '縦軸の位置
                    y = PhaseGrf.Height - (isou - p_start) * (PhaseGrf.Height / 180)
                ElseIf bdhsclno = 1 And phssclno = 0 Then
                    '横軸の位置 
                    x = (logf - Math.Log10(f_start)) * (PhaseGrf.Width / 4)
                    '縦軸の位置
                    y = PhaseGrf.Height - (isou - p_start) * (PhaseGrf.Height / 120)
                ElseIf bdhsclno = 1 And phssclno = 1 Then
                    '横軸の位置 
                    x = (logf - Math.Log10(f_start)) * (PhaseGrf.Width / 4)
                    '縦軸の位置
                    y = PhaseGrf.Height - (isou - p_start) * (PhaseGrf.Height / 180)
                End If
                '位相角の変化曲線
                e.Graphics.DrawLine(grfpen, ox, oy, x, y)
                ox = x
                oy = y
            End If
            '周波数の変化 
            f = f * df
        Loop
        Exit Sub
err1:
        MessageBox.Show(Err.Description, "電気回路インピーダンスの周波数特性 Ｖｅｒ．２．０")
    End Sub

    ''' <summary>
    ''' Labels the phase grid lines p_start + 30·YY from the bottom (YY = 0) to the top, adds the 度
    ''' unit under the top label only, and sets p_end. Example: phssclno 1 and p_start = −90 give
    ''' −90, −60, …, 90 and p_end = 90.
    ''' </summary>
    Private Sub PhaseScl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PhaseScl.Paint
        '縦軸　位相角に対する軸上の表示
        If phssclno = 0 Then
            y1min = 0
            y1max = 4
            p_end = p_start + 30 * y1max
            With Me
                For .YY = y1min To y1max
                    If .YY = y1max Then
                        e.Graphics.DrawString(p_start + 30 * .YY, fnt, Brushes.Black, 0, (4 - .YY) * PhaseScl.Height / 4)
                        e.Graphics.DrawString(" 度", fnt, Brushes.Black, 0, (4 - .YY) * PhaseScl.Height / 4 + fnt.GetHeight(e.Graphics))
                    Else
                        e.Graphics.DrawString(p_start + 30 * .YY, fnt, Brushes.Black, 0, (4 - .YY) * PhaseScl.Height / 4)
                    End If
                Next
            End With
        ElseIf phssclno = 1 Then
            '縦軸 位相角に対する軸上の目盛
            y1min = 0
            y1max = 6
            p_end = p_start + 30 * y1max
            With Me
                For .YY = y1min To y1max
                    If .YY = y1max Then
                        e.Graphics.DrawString(p_start + 30 * .YY, fnt, Brushes.Black, 0, (6 - .YY) * PhaseScl.Height / 6)
                        e.Graphics.DrawString(" 度", fnt, Brushes.Black, 0, (6 - .YY) * PhaseScl.Height / 6 + fnt.GetHeight(e.Graphics))
                    Else
                        e.Graphics.DrawString(p_start + 30 * .YY, fnt, Brushes.Black, 0, (6 - .YY) * PhaseScl.Height / 6)
                    End If
                Next
            End With
        End If

    End Sub


    ''' <summary>
    ''' Same lock toggle as ImpGrf_Click, capturing Label9/Label10 as they were written by the last
    ''' move over this panel.
    ''' </summary>
    Private Sub PhaseGrf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PhaseGrf.Click
        If lkphflg = False Then
            lkphflg = True
        ElseIf lkphflg = True Then
            lkphflg = False
        End If
        lkphfq = Label9.Text
        lkph = Label10.Text
    End Sub

    ''' <summary>
    ''' Frequency comes from pointer x exactly as on the impedance panel. Phase comes from pointer y
    ''' by the panel's linear mapping, rounded to one decimal.
    ''' </summary>
    Private Sub PhaseGrf_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PhaseGrf.MouseMove

        'カーソル用意
        PhaseGrf.Cursor = Cursors.Cross

        'マウスポインタの位置に対応する値
        Dim fq As Single
        If bdhsclno = 0 Then
            fq = 10 ^ ((e.X) / PhaseGrf.Width * 2 + Math.Log10(f_start))
        ElseIf bdhsclno = 1 Then
            fq = 10 ^ ((e.X) / PhaseGrf.Width * 4 + Math.Log10(f_start))
        End If

        Dim fqstr As String
        If fq < 1000 Then
            fq = Int(fq * 10 + 0.5) / 10
            fqstr = Str(fq)
        ElseIf (1000 <= fq And fq < 1000 ^ 2) Then
            fq = fq / 1000
            fq = Int(fq * 10 + 0.5) / 10
            fqstr = Str(fq) & "K"
        ElseIf (1000 ^ 2 <= fq And fq < 1000 ^ 3) Then
            fq = fq / 1000 ^ 2
            fq = Int(fq * 10 + 0.5) / 10
            fqstr = Str(fq) & "M"
        ElseIf (1000 ^ 3 <= fq) Then
            fq = fq / 1000 ^ 3
            fq = Int(fq * 10 + 0.5) / 10
            fqstr = Str(fq) & "G"
        End If
        ' Mirror of the impedance handler: when unlocked, the phase labels follow the pointer and
        ' a locked impedance readout is kept visible.
        If lkphflg = False Then
            If lkimpflg = True Then
                Label7.Visible = True
                Label8.Visible = True
            End If
            Label9.Visible = True
            Label10.Visible = True

            Label9.Text = fqstr & "Hz"
            Dim phs As Single
            If phssclno = 0 Then
                ' Example: phssclno 1, p_start = 0 and the pointer one third down from the top
                ' give (2·height/3)·180/height = 120, shown as " 120°".
                phs = (PhaseGrf.Height - e.Y) * 120 / PhaseGrf.Height + p_start
            ElseIf phssclno = 1 Then
                phs = (PhaseGrf.Height - e.Y) * 180 / PhaseGrf.Height + p_start
            End If
            phs = Int(phs * 10 + 0.5) / 10
            Label10.Text = Str(phs) & "°"
        ElseIf lkphflg = True Then
            If lkimpflg = True Then
                Label7.Visible = True
                Label8.Visible = True
            End If
            Label9.Text = lkphfq
            Label10.Text = lkph
        End If
    End Sub

    ''' <summary>
    ''' Hides the phase readout only when it is not locked.
    ''' </summary>
    Private Sub PhaseGrf_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PhaseGrf.MouseLeave
        If lkphflg = False Then
            Label9.Visible = False
            Label10.Visible = False
        End If
    End Sub

#End Region

#Region "周波数軸のスケール"
    ''' <summary>
    ''' Labels the frequency grid under the plots using the grid routines' XX stepping. Each label
    ''' sits at (lx − 0.035)·width/2 or /4, just left of its grid line. This routine also sets
    ''' f_end, so repainting this scale alone keeps f_end in step with f_start.
    ''' </summary>
    Private Sub FreqScl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles FreqScl.Paint
        If bdhsclno = 0 Then
            '横軸　周波数軸の目盛
            f_end = 100 * f_start
            xmin = 0
            xmax = 2
            lxmax = 10 ^ xmax
            XX = 1
            f = f_start
            Do While XX <= lxmax
                lx = Math.Log10(XX)
                '目盛り位置に対応する周波数値
                If f < 1000 Then
                    frq = Str(f)
                ElseIf (1000 <= f And f < 1000 ^ 2) Then
                    frq = Str(f / 1000) & "K"
                ElseIf (1000 ^ 2 <= f And f < 1000 ^ 3) Then
                    frq = Str(f / 1000 ^ 2) & "M"
                ElseIf (1000 ^ 3 <= f And f < 1000 ^ 4) Then
                    frq = Str(f / 1000 ^ 3) & "Ｇ"
                End If

                '横軸の目盛り値
                If XX < 10 Then
                    If XX = 1 Then
                        e.Graphics.DrawString(frq & "Ｈｚ", fnt, Brushes.Black, 0, 0)
                    End If
                    '１コ置きに目盛を刻む
                    If XX Mod 2 = 0 Then
                        e.Graphics.DrawString(frq, fnt, Brushes.Black, (lx - 0.035) * FreqScl.Width / 2, 0)
                    End If
                    XX = XX + 1
                    f = f + f_start
                ElseIf XX >= 10 Then
                    '２０コ置きに目盛を刻む
                    If XX = 10 Or XX Mod 20 = 0 Then
                        e.Graphics.DrawString(frq, fnt, Brushes.Black, (lx - 0.035) * FreqScl.Width / 2, 0)
                    End If
                    XX = XX + 10
                    f = f + 10 * f_start
                End If

            Loop
        ElseIf bdhsclno = 1 Then
            '横軸　周波数軸の目盛
            f_end = 10000 * f_start
            xmin = 0
            xmax = 4
            lxmax = 10 ^ xmax
            XX = 1
            f = f_start
            ' Four-decade labels mark only the start of each decade (XX = 1, 10, 100, 1000). The
            ' loop stops before 10000, so the end frequency of the span is not labelled on screen.
            Do While XX < lxmax
                lx = Math.Log10(XX)

                '目盛り位置に対応する周波数値
                If f < 1000 Then
                    frq = Str(f)
                ElseIf (1000 <= f And f < 1000 ^ 2) Then
                    frq = Str(f / 1000) & "K"
                ElseIf (1000 ^ 2 <= f And f < 1000 ^ 3) Then
                    frq = Str(f / 1000 ^ 2) & "M"
                ElseIf (1000 ^ 3 <= f And f < 1000 ^ 4) Then
                    frq = Str(f / 1000 ^ 3) & "Ｇ"
                End If

                '横軸の目盛り値
                If XX < 10 Then
                    If XX = 1 Then
                        e.Graphics.DrawString(frq & "Ｈｚ", fnt, Brushes.Black, 0, 0)
                    End If
                    XX = XX + 1
                    f = f + f_start
                ElseIf 10 <= XX And XX < 100 Then
                    If XX = 10 Then
                        e.Graphics.DrawString(frq, fnt, Brushes.Black, (lx - 0.035) * FreqScl.Width / 4, 0)
                    End If
                    XX = XX + 10
                    f = f + 10 * f_start
                ElseIf 100 <= XX And XX < 1000 Then
                    If XX = 100 Then
                        e.Graphics.DrawString(frq, fnt, Brushes.Black, (lx - 0.035) * FreqScl.Width / 4, 0)
                    End If
                    XX = XX + 100
                    f = f + 100 * f_start
                ElseIf 1000 <= XX And XX < 10000 Then
                    If XX = 1000 Then
                        e.Graphics.DrawString(frq, fnt, Brushes.Black, (lx - 0.035) * FreqScl.Width / 4, 0)
                    End If
                    XX = XX + 1000
                    f = f + 1000 * f_start
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' The span changes f_end and every x mapping, so both plots and the frequency scale are
    ''' repainted. The impedance and phase scales do not depend on it.
    ''' </summary>
    Private Sub hscale40_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hscale40.CheckedChanged
        bdhsclno = 0
        ImpGrf.Refresh()
        PhaseGrf.Refresh()
        FreqScl.Refresh()
    End Sub
    Private Sub hscale80_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hscale80.CheckedChanged
        bdhsclno = 1
        ImpGrf.Refresh()
        PhaseGrf.Refresh()
        FreqScl.Refresh()
    End Sub
#End Region

    ''' <summary>
    ''' Steps f_start down one decade along f_start = 10^(freqno − 3), and index 1 stays at 0.01.
    ''' Only f_start and freqno change here; f_end follows on the next grid paint.
    ''' </summary>
    Private Sub LF_POS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LF_POS.Click
        '周波数の開始値を一つ下げる.
        Select Case freqno
            Case 1
                f_start = 0.01
                freqno = 1
            Case 2
                f_start = 0.01
                freqno = 1
            Case 3
                f_start = 0.1
                freqno = 2
            Case 4
                f_start = 1
                freqno = 3
            Case 5
                f_start = 10
                freqno = 4
            Case 6
                f_start = 100
                freqno = 5
            Case 7
                f_start = 1000
                freqno = 6
            Case 8
                f_start = 10000
                freqno = 7
            Case 9
                f_start = 100000
                freqno = 8
            Case 10
                f_start = 1000000
                freqno = 9
            Case 11
                f_start = 10000000
                freqno = 10
        End Select
        ImpGrf.Refresh()
        PhaseGrf.Refresh()
        FreqScl.Refresh()
    End Sub

    ''' <summary>
    ''' Steps f_start up one decade, and index 11 stays at 1e8. There the four-decade span reaches
    ''' f_end = 10000·1e8 = 10^12.
    ''' </summary>
    Private Sub HF_POS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HF_POS.Click
        '周波数の開始値を一つ上げる.
        Select Case freqno
            Case 1
                f_start = 0.1
                freqno = 2
            Case 2
                f_start = 1
                freqno = 3
            Case 3
                f_start = 10
                freqno = 4
            Case 4
                f_start = 100
                freqno = 5
            Case 5
                f_start = 1000
                freqno = 6
            Case 6
                f_start = 10000
                freqno = 7
            Case 7
                f_start = 100000
                freqno = 8
            Case 8
                f_start = 1000000
                freqno = 9
            Case 9
                f_start = 10000000
                freqno = 10
            Case 10
                f_start = 100000000
                freqno = 11
            Case 11
                f_start = 100000000
                freqno = 11
        End Select
        ImpGrf.Refresh()
        PhaseGrf.Refresh()
        FreqScl.Refresh()
    End Sub


#Region "インピーダンスのレンジの変更"
    ''' <summary>
    ''' A range change affects only the impedance plot and its scale labels, so only those two
    ''' panels are repainted.
    ''' </summary>
    Private Sub Imp_Range80_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Imp_Range80.CheckedChanged
        impsclno = 0
        ImpGrf.Refresh()
        ImpScl.Refresh()
    End Sub

    Private Sub Imp_Range120_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Imp_Range120.CheckedChanged
        impsclno = 1
        ImpGrf.Refresh()
        ImpScl.Refresh()
    End Sub

    ''' <summary>
    ''' Steps g_start down one decade along g_start = 10^(gnno − 3), and index 1 stays at 0.01. The
    ''' curve moves up one grid band because every y is measured from log10(g_start).
    ''' </summary>
    Private Sub Down_Imp_Pos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Down_Imp_Pos.Click
        'インピーダンスの開始値を一つ下げる.
        Select Case gnno
            Case 1
                g_start = 0.01
                gnno = 1
            Case 2
                g_start = 0.01
                gnno = 1
            Case 3
                g_start = 0.1
                gnno = 2
            Case 4
                g_start = 1
                gnno = 3
            Case 5
                g_start = 10
                gnno = 4
            Case 6
                g_start = 100
                gnno = 5
            Case 7
                g_start = 1000
                gnno = 6
            Case 8
                g_start = 10000
                gnno = 7
        End Select
        ImpGrf.Refresh()
        ImpScl.Refresh()
    End Sub

    ''' <summary>
    ''' From index 5 (100 Ω), one click gives 1000 Ω at index 6. At index 8 no Case matches, so
    ''' g_start stays 100000 and gnno stays 8.
    ''' </summary>
    Private Sub Up_Imp_Pos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Up_Imp_Pos.Click
        'インピーダンスの開始値を一つ上げる.
        Select Case gnno
            Case 1
                g_start = 0.1
                gnno = 2
            Case 2
                g_start = 1
                gnno = 3
            Case 3
                g_start = 10
                gnno = 4
            Case 4
                g_start = 100
                gnno = 5
            Case 5
                g_start = 1000
                gnno = 6
            Case 6
                g_start = 10000
                gnno = 7
            Case 7
                g_start = 100000
                gnno = 8
        End Select
        ImpGrf.Refresh()
        ImpScl.Refresh()
    End Sub
#End Region

#Region "位相角のレンジの変更"
    ''' <summary>
    ''' A phase range change repaints only the phase plot and its scale, since the frequency axis is
    ''' unaffected.
    ''' </summary>
    Private Sub Phs_Range120_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Phs_Range120.CheckedChanged
        phssclno = 0
        PhaseGrf.Refresh()
        PhaseScl.Refresh()
    End Sub

    Private Sub Phs_Range180_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Phs_Range180.CheckedChanged
        phssclno = 1
        PhaseGrf.Refresh()
        PhaseScl.Refresh()
    End Sub

    ''' <summary>
    ''' Lowers p_start by 30 degrees; index 1 (−120) repeats itself. With the 180-degree range, −120
    ''' shows −120..60.
    ''' </summary>
    Private Sub Down_Phs_Pos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Down_Phs_Pos.Click
        '位相角開始値を１階級＝－３０下げる.
        Select Case phno
            Case 1
                p_start = -120
                phno = 1
            Case 2
                p_start = -120
                phno = 1
            Case 3
                p_start = -90
                phno = 2
            Case 4
                p_start = -60
                phno = 3
            Case 5
                p_start = -30
                phno = 4
        End Select
        PhaseGrf.Refresh()
        PhaseScl.Refresh()

    End Sub

    ''' <summary>
    ''' Raises p_start by 30 degrees up to 0 at index 5, which repeats. The top of the axis is then
    ''' 120 or 180 degrees.
    ''' </summary>
    Private Sub Up_Phs_Pos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Up_Phs_Pos.Click
        '位相角開始値を１階級＝３０上げる.
        Select Case phno
            Case 1
                p_start = -90
                phno = 2
            Case 2
                p_start = -60
                phno = 3
            Case 3
                p_start = -30
                phno = 4
            Case 4
                p_start = 0
                phno = 5
            Case 5
                p_start = 0
                phno = 5
        End Select
        PhaseGrf.Refresh()
        PhaseScl.Refresh()
    End Sub
#End Region

#Region "印刷関連の処理"
    ''' <summary>
    ''' Margins and paper chosen here change PrintDocument1's page settings and so the MarginBounds
    ''' used by PrintPage. Exceptions are shown as a message.
    ''' </summary>
    Private Sub mnuPrintPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPageSetup.Click
        Try
            'ページ設定ダイアログを表示する  
            PageSetupDialog1.ShowDialog()

        Catch ex As Exception

            System.Windows.Forms.MessageBox.Show(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' The preview renders PrintDocument1, which raises PrintPage, so it shows exactly what
    ''' printing would produce with the current scales and start values.
    ''' </summary>
    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click
        Try
            '印刷プレビューダイアログを表示する  
            PrintPreviewDialog1.ShowDialog()

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Prints only when the dialog returns OK. Any exception from the dialog or the print job is
    ''' reported in a message box instead of ending the program.
    ''' </summary>
    Private Sub mnuPrintPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPrint.Click
        Try
            '印刷ダイアログを表示する  
            If PrintDialog1.ShowDialog() = DialogResult.OK Then
                'PrintDocumentの印刷を開始する  
                ' Mono's preview leaves its own controller on the document: print through a standard one.
                PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
                PrintDocument1.Print()

            End If

        Catch ex As Exception

            System.Windows.Forms.MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Draws one page with both plots. prvbdh0/1 draw the frames, grids and labels and set f_end,
    ''' then prvimpdsp sweeps both curves in one pass. HasMorePages is not set, so the document has
    ''' a single page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        If bdhsclno = 0 Then
            prvbdh0(e)
        ElseIf bdhsclno = 1 Then
            prvbdh1(e)
        End If
        prvimpdsp(e)
    End Sub

    ''' <summary>
    ''' Page layout from MarginBounds: the impedance frame on top, then a gap, then the phase frame,
    ''' each frame one third of the margin height and the gap one twentieth. Frequency labels go 1.2
    ''' gaps below the phase frame. Example: a margin height of 900 gives frames of 300, a gap of
    ''' 45, the phase frame at 345..645 and labels at 654 below the top margin.
    ''' </summary>
    Private Sub prvbdh0(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '周波数が１００ｈｚ～１０ｋにおけるインピーダンスの変化を表示する
        '罫線を引く
        'パネルの高さ
        'インピーダンスの変化で三分割

        Dim height As Single

        '罫線を引く左上の座標
        Dim pagehori, pagevert As Single
        'パネルの幅、高さ
        Dim width, vstep As Single
        '横軸の目盛の位置
        Dim XX, lxmax As Double
        ' XX, lxmax, lx and the later YY are locals that hide the form fields, so printing leaves
        ' the screen loop counters alone. f, f_end, frq and the range fields are still the shared
        ' ones.
        Dim lx As Single
        pagehori = e.MarginBounds.Left
        pagevert = e.MarginBounds.Top
        width = e.MarginBounds.Width
        height = e.MarginBounds.Height / 3
        vstep = e.MarginBounds.Height / 20

        e.Graphics.DrawRectangle(prnpen, pagehori, pagevert, width, height)
        e.Graphics.DrawRectangle(prnpen, pagehori, pagevert + height + vstep, width, height)

        '横軸　周波数軸の目盛
        f_end = 100 * f_start
        xmin = 0
        xmax = 2
        lxmax = 10 ^ xmax
        XX = 1
        f = f_start
        ' Each vertical line runs through both frames at the same x. Labels follow FreqScl_Paint's
        ' pattern, except that every value of 1000² or more is shown in M.
        Do While XX <= lxmax
            lx = Math.Log10(XX)
            '横軸に引く線の位置
            e.Graphics.DrawLine(prnpen, pagehori + lx * width / 2, pagevert, pagehori + lx * width / 2, pagevert + height)
            e.Graphics.DrawLine(prnpen, pagehori + lx * width / 2, pagevert + height + vstep, pagehori + lx * width / 2, pagevert + 2 * height + vstep)

            '目盛り位置に対応する周波数値
            If f < 1000 Then
                frq = Str(f)
            ElseIf (1000 <= f And f < 1000 ^ 2) Then
                frq = Str(f / 1000) & "K"
            ElseIf (1000 ^ 2 <= f) Then
                frq = Str(f / 1000 ^ 2) & "M"
            End If

            '横軸の目盛り値
            If XX < 10 Then
                If XX = 1 Then
                    ' The unit label sits at 0.9·pagehori, left of the frame edge inside the left
                    ' margin, matching the screen's label at x = 0.
                    e.Graphics.DrawString(frq & "Ｈｚ", prnfnt, Brushes.Black, 0.9 * pagehori, pagevert + 2 * height + 1.2 * vstep)
                End If
                '１コ置きに目盛を刻む
                If XX Mod 2 = 0 Then
                    e.Graphics.DrawString(frq, prnfnt, Brushes.Black, pagehori + (lx - 0.035) * width / 2, pagevert + 2 * height + 1.2 * vstep)
                End If
                XX = XX + 1
                f = f + f_start
            ElseIf XX >= 10 Then
                '２０コ置きに目盛を刻む
                If XX = 10 Or XX Mod 20 = 0 Then
                    e.Graphics.DrawString(frq, prnfnt, Brushes.Black, pagehori + (lx - 0.035) * width / 2, pagevert + 2 * height + 1.2 * vstep)
                End If
                XX = XX + 10
                f = f + 10 * f_start
            End If
        Loop

        Dim YY As Single
        ' Impedance grid and labels for the four-decade range in the top frame. Numbers stand two
        ' font heights left of the frame edge, and unit texts go one font height below the
        ' matching number.
        If impsclno = 0 Then
            '縦軸 インピーダンスに対する軸上の目盛
            y0min = 0
            y0max = 4
            g_end = g_start * 10 ^ (y0max)
            With Me
                For YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(prnpen, pagehori, pagevert + YY * height / 4, pagehori + width, pagevert + YY * height / 4)
                    'インピーダンス値の目盛り線の数値
                    If g_start * 10 ^ (YY) < 1000 Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY), prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4)
                        If g_start * 10 ^ (YY) = 10 Then
                            e.Graphics.DrawString("Ω", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 <= g_start * 10 ^ (YY) And g_start * 10 ^ (YY) < 1000 ^ 2) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4)
                        If g_start * 10 ^ (YY) = 1000 Then
                            e.Graphics.DrawString("ＫΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 2 <= g_start * 10 ^ (YY) And g_start * 10 ^ (YY) < 1000 ^ 3) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000 ^ 2, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4)
                        If g_start * 10 ^ (YY) = 1000 ^ 2 Then
                            e.Graphics.DrawString("ＭΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 3 <= g_start * 10 ^ (YY)) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000 ^ 3, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4)
                        If g_start * 10 ^ (YY) = 1000 ^ 3 Then
                            e.Graphics.DrawString("ＧΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                        End If
                    End If

                Next
            End With
        End If

        ' Phase grid for the 120-degree range in the lower frame, whose top is pagevert + height +
        ' vstep. 度 is written under the top label only.
        If phssclno = 0 Then
            '縦軸 位相角に対する軸上の目盛
            y1min = 0
            y1max = 4
            p_end = p_start + 30 * y1max
            With Me
                For YY = y1min To y1max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(prnpen, pagehori, pagevert + height + vstep + YY * height / 4, pagehori + width, pagevert + height + vstep + YY * height / 4)
                    '位相角の目盛り線の数値
                    If YY = y1max Then
                        e.Graphics.DrawString(p_start + 30 * YY, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (4 - YY) * height / 4)
                        e.Graphics.DrawString("度", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                    Else
                        e.Graphics.DrawString(p_start + 30 * YY, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (4 - YY) * height / 4)
                    End If
                Next
            End With
        End If

        ' Six-decade impedance block. The four range blocks are separate Ifs, so for the values 0
        ' and 1 exactly one impedance block and one phase block run.
        If impsclno = 1 Then
            '縦軸 インピーダンスに対する軸上の目盛
            y0min = 0
            y0max = 6
            g_end = g_start * 10 ^ (y0max)
            With Me
                For YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(prnpen, pagehori, pagevert + YY * height / 6, pagehori + width, pagevert + YY * height / 6)
                    'インピーダンス値の目盛り線の数値
                    If g_start * 10 ^ (YY) < 1000 Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY), prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6)
                        If g_start * 10 ^ (YY) = 10 Then
                            e.Graphics.DrawString("Ω", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 <= g_start * 10 ^ (YY) And g_start * 10 ^ (YY) < 1000 ^ 2) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6)
                        If g_start * 10 ^ (YY) = 1000 Then
                            e.Graphics.DrawString("ＫΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 2 <= g_start * 10 ^ (YY) And g_start * 10 ^ (YY) < 1000 ^ 3) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000 ^ 2, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6)
                        If g_start * 10 ^ (YY) = 1000 ^ 2 Then
                            e.Graphics.DrawString("ＭΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 3 <= g_start * 10 ^ (YY)) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000 ^ 3, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6)
                        If g_start * 10 ^ (YY) = 1000 ^ 3 Then
                            e.Graphics.DrawString("ＧΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                        End If
                    End If

                Next
            End With
        End If
        ' 180-degree phase block with 6 bands of 30 degrees in the lower frame.
        If phssclno = 1 Then
            '縦軸 位相角に対する軸上の目盛
            y1min = 0
            y1max = 6
            p_end = p_start + 30 * y1max
            With Me
                For YY = y1min To y1max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(prnpen, pagehori, pagevert + height + vstep + YY * height / 6, pagehori + width, pagevert + height + vstep + YY * height / 6)
                    '位相角の目盛り線の数値
                    If YY = y1max Then
                        e.Graphics.DrawString(p_start + 30 * YY, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (6 - YY) * height / 6)
                        e.Graphics.DrawString("度", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                    Else
                        e.Graphics.DrawString(p_start + 30 * YY, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (6 - YY) * height / 6)
                    End If

                Next
            End With
        End If


    End Sub

    ''' <summary>
    ''' Four-decade page layout. Unlike the screen grid, its loop runs to XX = 10000 inclusive, so
    ''' the right edge gets a line and the end frequency gets a label.
    ''' </summary>
    Private Sub prvbdh1(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '周波数が１００ｈｚ～１Ｍにおけるインピーダンスの変化を表示する

        Dim height As Single
        '罫線を引く左上の座標
        Dim pagehori, pagevert As Single
        Dim width, vstep As Single
        '横軸の目盛の位置
        Dim XX, lxmax As Double
        Dim lx As Single
        pagehori = e.MarginBounds.Left
        pagevert = e.MarginBounds.Top
        width = e.MarginBounds.Width
        height = e.MarginBounds.Height / 3
        vstep = e.MarginBounds.Height / 20
        e.Graphics.DrawRectangle(prnpen, pagehori, pagevert, width, height)
        e.Graphics.DrawRectangle(prnpen, pagehori, pagevert + height + vstep, width, height)
        '横軸　周波数軸の目盛
        f_end = 10000 * f_start
        xmin = 0
        xmax = 4
        lxmax = 10 ^ xmax
        XX = 1
        f = f_start
        Do While XX <= lxmax
            lx = Math.Log10(XX)

            e.Graphics.DrawLine(prnpen, pagehori + lx * width / 4, pagevert, pagehori + lx * width / 4, pagevert + height)
            e.Graphics.DrawLine(prnpen, pagehori + lx * width / 4, pagevert + height + vstep, pagehori + lx * width / 4, pagevert + 2 * height + vstep)
            '目盛り位置に対応する周波数値
            If f < 1000 Then
                frq = Str(f)
            ElseIf (1000 <= f And f < 1000 ^ 2) Then
                frq = Str(f / 1000) & "K"
            ElseIf (1000 ^ 2 <= f) Then
                frq = Str(f / 1000 ^ 2) & "M"
            End If

            '横軸の目盛り値
            If XX < 10 Then
                If XX = 1 Then
                    e.Graphics.DrawString(frq & "Ｈｚ", prnfnt, Brushes.Black, 0.9 * pagehori, pagevert + 2 * height + 1.2 * vstep)
                End If
                XX = XX + 1
                f = f + f_start
            ElseIf 10 <= XX And XX < 100 Then
                If XX = 10 Then
                    e.Graphics.DrawString(frq, prnfnt, Brushes.Black, pagehori + (lx - 0.035) * width / 4, pagevert + 2 * height + 1.2 * vstep)
                End If
                XX = XX + 10
                f = f + 10 * f_start
            ElseIf 100 <= XX And XX < 1000 Then
                If XX = 100 Then
                    e.Graphics.DrawString(frq, prnfnt, Brushes.Black, pagehori + (lx - 0.035) * width / 4, pagevert + 2 * height + 1.2 * vstep)
                End If
                XX = XX + 100
                f = f + 100 * f_start
            ElseIf 1000 <= XX And XX <= 10000 Then
                If XX = 1000 Then
                    e.Graphics.DrawString(frq, prnfnt, Brushes.Black, pagehori + (lx - 0.035) * width / 4, pagevert + 2 * height + 1.2 * vstep)
                End If
                If XX = 10000 Then
                    e.Graphics.DrawString(frq, prnfnt, Brushes.Black, pagehori + (lx - 0.035) * width / 4, pagevert + 2 * height + 1.2 * vstep)
                End If
                XX = XX + 1000
                f = f + 1000 * f_start
            End If
        Loop
        Dim YY As Single
        If impsclno = 0 Then
            '縦軸 インピーダンスに対する軸上の目盛
            y0min = 0
            y0max = 4
            g_end = g_start * 10 ^ (y0max)
            With Me
                For YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(prnpen, pagehori, pagevert + YY * height / 4, pagehori + width, pagevert + YY * height / 4)
                    'インピーダンス値の目盛り線の数値
                    If g_start * 10 ^ (YY) < 1000 Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY), prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4)
                        If g_start * 10 ^ (YY) = 10 Then
                            e.Graphics.DrawString("Ω", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 <= g_start * 10 ^ (YY) And g_start * 10 ^ (YY) < 1000 ^ 2) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4)
                        If g_start * 10 ^ (YY) = 1000 Then
                            e.Graphics.DrawString("ＫΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 2 <= g_start * 10 ^ (YY) And g_start * 10 ^ (YY) < 1000 ^ 3) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000 ^ 2, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4)
                        If g_start * 10 ^ (YY) = 1000 ^ 2 Then
                            e.Graphics.DrawString("ＭΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 3 <= g_start * 10 ^ (YY)) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000 ^ 3, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4)
                        If g_start * 10 ^ (YY) = 1000 ^ 3 Then
                            e.Graphics.DrawString("ＧΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                        End If
                    End If
                Next
            End With
        End If

        If phssclno = 0 Then
            '縦軸 位相角に対する軸上の目盛
            y1min = 0
            y1max = 4
            p_end = p_start + 30 * y1max
            With Me
                For YY = y1min To y1max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(prnpen, pagehori, pagevert + height + vstep + YY * height / 4, pagehori + width, pagevert + height + vstep + YY * height / 4)
                    '位相角の目盛り線の数値
                    If YY = y1max Then
                        e.Graphics.DrawString(p_start + 30 * YY, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (4 - YY) * height / 4)
                        e.Graphics.DrawString("度", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (4 - YY) * height / 4 + prnfnt.GetHeight(e.Graphics))
                    Else
                        e.Graphics.DrawString(p_start + 30 * YY, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (4 - YY) * height / 4)
                    End If
                Next
            End With
        End If

        If impsclno = 1 Then
            '縦軸 インピーダンスに対する軸上の目盛
            y0min = 0
            y0max = 6
            g_end = g_start * 10 ^ (y0max)
            With Me
                For YY = y0min To y0max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(prnpen, pagehori, pagevert + YY * height / 6, pagehori + width, pagevert + YY * height / 6)
                    'インピーダンス値の目盛り線の数値
                    If g_start * 10 ^ (YY) < 1000 Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY), prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6)
                        If g_start * 10 ^ (YY) = 10 Then
                            e.Graphics.DrawString("Ω", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 <= g_start * 10 ^ (YY) And g_start * 10 ^ (YY) < 1000 ^ 2) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6)
                        If g_start * 10 ^ (YY) = 1000 Then
                            e.Graphics.DrawString("ＫΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 2 <= g_start * 10 ^ (YY) And g_start * 10 ^ (YY) < 1000 ^ 3) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000 ^ 2, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6)
                        If g_start * 10 ^ (YY) = 1000 ^ 2 Then
                            e.Graphics.DrawString("ＭΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                        End If
                    ElseIf (1000 ^ 3 <= g_start * 10 ^ (YY)) Then
                        e.Graphics.DrawString(g_start * 10 ^ (YY) / 1000 ^ 3, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6)
                        If g_start * 10 ^ (YY) = 1000 ^ 3 Then
                            e.Graphics.DrawString("ＧΩ", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                        End If
                    End If
                Next
            End With
        End If
        If phssclno = 1 Then
            '縦軸 位相角に対する軸上の目盛
            y1min = 0
            y1max = 6
            p_end = p_start + 30 * y1max
            With Me
                For YY = y1min To y1max
                    '縦軸に引く線の位置
                    e.Graphics.DrawLine(prnpen, pagehori, pagevert + height + vstep + YY * height / 6, pagehori + width, pagevert + height + vstep + YY * height / 6)
                    '位相角の目盛り線の数値
                    If YY = y1max Then
                        e.Graphics.DrawString(p_start + 30 * YY, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (6 - YY) * height / 6)
                        e.Graphics.DrawString("度", prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (6 - YY) * height / 6 + prnfnt.GetHeight(e.Graphics))
                    Else
                        e.Graphics.DrawString(p_start + 30 * YY, prnfnt, Brushes.Black, pagehori - 2 * prnfnt.GetHeight(e.Graphics), pagevert + height + vstep + (6 - YY) * height / 6)
                    End If
                Next
            End With
        End If
    End Sub


    ''' <summary>
    ''' Sweeps the same 500 ratio steps as the screen routines, but asks Form1 for both values at
    ''' once through prvimpphscal. The impedance segment goes in the top frame and the phase segment
    ''' in the lower frame, sharing one x.
    ''' </summary>
    Private Sub prvimpdsp(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        '周波数が100hz～100kにおけるインピーダンスの変化を点で表示する
        Dim i_c As Integer = 500
        Dim y0, x, y, logf, logabs_imp As Single
        Dim ox As Single
        Dim y_old, y_old_p As Single
        Dim p_cur As Single
        '罫線を引く左上の座標
        Dim pagehori, pagevert As Single
        Dim width, height, vstep As Single
        pagehori = e.MarginBounds.Left
        pagevert = e.MarginBounds.Top
        width = e.MarginBounds.Width
        height = e.MarginBounds.Height / 3
        vstep = e.MarginBounds.Height / 20
        ' Same ratio as on screen. It uses f_end from the layout routine that PrintPage ran just
        ' before.
        df = 10 ^ (Math.Log10(f_end / f_start) / i_c)
        f = f_start
        Do While f <= f_end
            '横軸の周波数値の計算
            logf = Math.Log10(f)
            'インピーダンス値を求める
            With CType(Owner, Form1)
                ' Same contract with the owner: set f, call prvimpphscal, then read both abs_imp
                ' and isou from that one calculation.
                .f = f
                .prvimpphscal()
            End With

            abs_imp = CType(Owner, Form1).abs_imp
            'インピーダンス値の計算 
            logabs_imp = Math.Log10(abs_imp)
            '位相角を求める   
            isou = CType(Owner, Form1).isou
            p_cur = isou
            ' The first sample sets the start heights of both curves and puts x at the frame's
            ' left edge.
            If f = f_start Then
                '縦軸の数値　絶対値　0オームにおける位置
                If impsclno = 0 Then
                    y_old = pagevert + height - (logabs_imp - Math.Log10(g_start)) * (height / 4)
                ElseIf impsclno = 1 Then
                    y_old = pagevert + height - (logabs_imp - Math.Log10(g_start)) * (height / 6)
                End If
                If phssclno = 0 Then
                    '縦軸の数値　位相角　0度における位置
                    y_old_p = pagevert + 2 * height + vstep - (p_cur - p_start) * (height / 120)
                ElseIf phssclno = 1 Then
                    '縦軸の数値　位相角　0度における位置
                    y_old_p = pagevert + 2 * height + vstep - (p_cur - p_start) * (height / 180)
                End If
                '横軸の数値　絶対値　0オームにおける位置
                ox = pagehori
            Else
                ' Same mappings as on screen, shifted by pagehori and pagevert and scaled to the
                ' frame size instead of the panel size.
                If bdhsclno = 0 And impsclno = 0 Then
                    '横軸の位置 
                    x = pagehori + (logf - Math.Log10(f_start)) * (width / 2)
                    '縦軸の位置
                    y = pagevert + height - (logabs_imp - Math.Log10(g_start)) * (height / 4)
                ElseIf bdhsclno = 0 And impsclno = 1 Then
                    '横軸の位置 
                    x = pagehori + (logf - Math.Log10(f_start)) * (width / 2)
                    '縦軸の位置
                    y = pagevert + height - (logabs_imp - Math.Log10(g_start)) * (height / 6)
                ElseIf bdhsclno = 1 And impsclno = 0 Then
                    '横軸の位置 
                    x = pagehori + (logf - Math.Log10(f_start)) * (width / 4)
                    '縦軸の位置
                    y = pagevert + height - (logabs_imp - Math.Log10(g_start)) * (height / 4)
                ElseIf bdhsclno = 1 And impsclno = 1 Then
                    '横軸の位置 
                    x = pagehori + (logf - Math.Log10(f_start)) * (width / 4)
                    '縦軸の位置
                    y = pagevert + height - (logabs_imp - Math.Log10(g_start)) * (height / 6)
                End If
                ' Phase is mapped into the lower frame, whose bottom edge is pagevert + 2·height +
                ' vstep.
                If phssclno = 0 Then
                    '縦軸の位置
                    y0 = pagevert + 2 * height + vstep - (p_cur - p_start) * (height / 120)
                ElseIf phssclno = 1 Then
                    '縦軸の位置
                    y0 = pagevert + 2 * height + vstep - (p_cur - p_start) * (height / 180)
                End If
                'インピーダンスの変化曲線
                If pagevert <= y_old And y_old <= pagevert + height And (pagevert <= y And y <= pagevert + height) Then
                    ' A segment is drawn only when both of its ends lie vertically inside its
                    ' frame, since the page has no panel edge to cut it off. Out-of-range parts of
                    ' a curve therefore leave gaps.
                    e.Graphics.DrawLine(prngrfpen, ox, y_old, x, y)
                End If
                ' Same frame test for the phase curve, using the lower frame's top and bottom.
                If pagevert + height + vstep <= y_old_p And y_old_p <= pagevert + 2 * height + vstep And (pagevert + height + vstep <= y0 And y0 <= pagevert + 2 * height + vstep) Then
                    e.Graphics.DrawLine(prngrfpen, ox, y_old_p, x, y0)
                End If
                ' The previous points move on even when a segment was skipped, so drawing resumes
                ' as soon as two consecutive points are in range.
                ox = x
                y_old = y
                y_old_p = y0
            End If
            '周波数の変化 
            f = f * df
        Loop
    End Sub


    Private Sub mnuEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCopy.Click
        Call Form1.CaptureActiveWindow()
    End Sub

    ''' <summary>
    ''' Closing raises Closed, which enables the owner again.
    ''' </summary>
    Private Sub mnuPrintReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintReturn.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' On close, Enabled is set back to True on the owner Form1 and on its freq_char_grf member, so
    ''' the owner accepts input again. Owner must still be a Form1 at this point.
    ''' </summary>
    Private Sub freq_chr_grf_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        CType(Owner, Form1).Enabled = True
        CType(Owner, Form1).freq_char_grf.Enabled = True
    End Sub
End Class
