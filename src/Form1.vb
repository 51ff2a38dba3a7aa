Imports System.IO
Imports System.Drawing.Bitmap
Imports System.Math

Public Class Form1
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' 0 selects the evaluation limits and 1 the full limits in Form1_Load; it is set from the
	''' stored registration number or from the ustkfm dialog's own passflg, and no other value has a
	''' branch.
	''' </summary>
	Public passflg As Integer = 0
	Public usname As String
	Public passwd As String
	''' <summary>
	''' Holds the last registration number read from IMPFREQ.TEX, whose lines alternate number then
	''' user name.
	''' </summary>
	Public torokuno As String
	''' <summary>
	''' Bounds the label-slot search used when slots are reused (b runs from 1 to sosi_count_Max -
	''' 1): 4 in evaluation mode, 16 in full mode.
	''' </summary>
	Private sosi_count_Max As Integer
	''' <summary>
	''' Highest usable index into r, l and c. 0 allows one element of each kind; 4 allows five,
	''' matching the five-entry arrays.
	''' </summary>
	Private sosi_No_Max As Integer
	Dim usetoroku As New ustkfm()
	Dim srFile As IO.StreamReader
	Dim srwFile As IO.StreamWriter
	''' <summary>
	''' Supplies rlccompimp, seriimp and paraimp, which every impedance step calls with separate
	''' real and imaginary parts.
	''' </summary>
	Dim impedance As New impcalc()
	''' <summary>
	''' One dialog instance is reused for every placement. The chosen kind is identified by
	''' comparing sel_Image by reference with Image_r, Image_l, Image_c and Image_yoko, and the
	''' typed value and unit text are read back from its fields.
	''' </summary>
	Dim dlgrlcSet As New rlcSet()

	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' A registration number read from the file must equal passwd exactly for full mode, so it
		' is assigned before the file is read.
		passwd = "REGISTRATION_KEY_PLACEHOLDER"
		Dim ik As Integer
		Try
			srFile = New IO.StreamReader("IMPFREQ.TEX")
			' Reads the file two lines at a time until Peek reports the end; with several pairs,
			' only the last pair remains in torokuno and usname.
			While srFile.Peek() <> -1
				torokuno = srFile.ReadLine()
				usname = srFile.ReadLine()
			End While
			' StrComp returns 0 only on an exact match. Otherwise the reader is closed first,
			' because the same path is reopened for writing when the dialog returns OK.
			If StrComp(passwd, torokuno) = 0 Then
				passflg = 1
			Else
				srFile.Close()
				If usetoroku.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
					srwFile = New IO.StreamWriter("IMPFREQ.TEX")
					srwFile.WriteLine(usetoroku.torokuno)
					srwFile.WriteLine(usetoroku.usname)
					srwFile.Close()
				End If
				' Copied from the dialog whether or not it returned OK, so a cancelled dialog
				' still decides the mode.
				passflg = usetoroku.passflg
			End If
		Catch ex As Exception
			' 53 is the Visual Basic file-not-found error number, so a missing IMPFREQ.TEX leads
			' straight to the registration dialog. Any other failure only shows the message and
			' leaves passflg at 0, the evaluation limits.
			Select Case Err.Number
				Case 53
					If usetoroku.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
						srwFile = New IO.StreamWriter("IMPFREQ.TEX")
						srwFile.WriteLine(usetoroku.torokuno)
						srwFile.WriteLine(usetoroku.usname)
						srwFile.Close()
					End If
					passflg = usetoroku.passflg
				Case Else
					MessageBox.Show(ex.Message)
			End Select
		Finally
			If srFile IsNot Nothing Then
				srFile.Close()
			End If
		End Try
		' Evaluation mode allows label slots up to 4 and only index 0 of each value array, and
		' disables the dialog's yokosen control.
		If passflg = 0 Then
			MsgBox("本プログラムは、評価版となります。", MsgBoxStyle.Exclamation, "電気回路インピーダンスの周波数特性")
			titlebar_title = "電気回路インピーダンスの周波数特性　Ｖｅｒ．２．０１［評価版］"
			Me.Text = titlebar_title
			sosi_count_Max = 4
			sosi_No_Max = 0
			dlgrlcSet.yokosen.Enabled = False
		ElseIf passflg = 1 Then
			titlebar_title = "電気回路インピーダンスの周波数特性　Ｖｅｒ．２．０１"
			Me.Text = titlebar_title
			sosi_count_Max = 16
			sosi_No_Max = 4
		End If
		Me.Size = New System.Drawing.Size(750, 500)
		'素子ラベル、縦線ラベル、横線ラベルインスタンス化
		For ik = 0 To 15
			' Every label object is created up front because placement only sets properties on
			' existing sosilbl, yokolbl and tatelbl entries before adding them to PictureBox1.
			sosilbl(ik) = New Label
			yokolbl(ik) = New Label
		Next
		For ik = 0 To 30
			tatelbl(ik) = New Label
		Next
		'パス名の指定要
		Image_tate = Image.FromFile("縦線.bmp")
		'配列に-1を代入
		For ik = 0 To 4
			' -1 marks a free r, l or c entry; the placement code searches for -1 when it reuses a
			' value slot freed by a deletion.
			r(ik) = -1
			l(ik) = -1
			c(ik) = -1
		Next
		'配列に-1を代入
		For ik = 0 To 15
			' 1 marks a live label and -1 a free one. Slot 0 is never handed out by placement
			' because the counters start at 1, so sosi(0) stays -1 and a cell whose sosino is 0
			' tests as empty.
			sosi(ik) = -1
			yokoflg(ik) = -1
		Next
		'配列に-1を代入
		For ik = 0 To 30
			tateflg(ik) = -1
		Next
		'二次元配列(素子ラベル内容)の初期化
		For bk_x = 0 To max_bk_x
			For bk_y = 0 To max_bk_y
				' sosino 0 means the cell has no element, and yokoban 0 means it has no horizontal
				' line.
				lblcnt(bk_x, bk_y).sosino = 0
				yokoban(bk_x, bk_y) = 0
			Next bk_y
		Next bk_x
		'二次元配列(縦線内容)の初期化
		For bk_x = 0 To 15
			' tateban has a 16th column, index 15, for the strip left of column 0, so this loop
			' covers 0 to 15 while lblcnt and yokoban stop at 14.
			For bk_y = 0 To max_bk_y
				tateban(bk_x, bk_y) = 0
			Next bk_y
		Next bk_x
		' imp_calc_Click scales the frequency by matching freq_unit.Text against these exact
		' strings, so the item texts and its Select Case literals must stay identical.
		With freq_unit
			.DropDownStyle = ComboBoxStyle.DropDownList
			.Items.Clear()
			.Items.Add("Ｈｚ")
			.Items.Add("ＫＨｚ")
			.Items.Add("ＭＨｚ")
			.Items.Add("ＧＨｚ")
			.Text = "Ｈｚ"
		End With
		' The graph button stays off until a calculation succeeds, and Save As stays off until a
		' large enough selection rectangle has been dragged.
		freq_char_grf.Enabled = False
		mnuFileSaveAs.Enabled = False
		' Marks the layout as never saved, which makes FileSaveAs propose a time-stamped name.
		currentFileName = newFileName
	End Sub


	'フォームの大きさのppドットの格子描画
	Private Sub PictureBox1_Paint1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
		' Grid lines are drawn at each row's wire level, 27 pixels below the row top. With lbl_h
		' 32 and sukima_y 8, rows are 40 pixels apart, so row 0 is at y 127 and row 1 at 167.
		grfGraphics = e.Graphics
		Dim grdpen As New Pen(Color.LightGray, 1)
		'横描画用
		For gy As Integer = 0 To max_bk_y
			grfGraphics.DrawLine(grdpen, mlux, mluy + 27 + (lbl_h + sukima_y) * gy, mlux + (lbl_w + sukima_x) * (max_bk_x + 1) - sukima_x, mluy + 27 + (lbl_h + sukima_y) * gy)
		Next
		'縦描画用
		For gx As Integer = 0 To max_bk_x + 1
			' Vertical grid lines sit 2 pixels left of each column start, in the middle of the
			' 4-pixel gap (x = 78, 154, 230 and so on). gx runs to 15 so the right edge of column
			' 14 is drawn too.
			grfGraphics.DrawLine(grdpen, mlux - 2 + (lbl_w + sukima_x) * gx, mluy + 27, mlux - 2 + (lbl_w + sukima_x) * gx, mluy + 27 + (lbl_h + sukima_y) * (max_bk_y))
		Next
		grdpen.Dispose()
	End Sub

	Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
		' Any click drops a previous selection, so Save As is enabled only directly after a
		' qualifying drag.
		mnuFileSaveAs.Enabled = False
	End Sub

	Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
		' The start corner is taken only when no drag is in progress (msdwnflg 0), so repeated
		' MouseDown events during a drag do not move it.
		PictureBox1.Refresh()
		mnuFileSaveAs.Enabled = False
		If msdwnflg = 0 Then
			cir_lft_x = e.X
			cir_lft_y = e.Y
			msdwnflg = 1
		End If
	End Sub

	''' <summary>
	''' Always stores the pointer in msx and msy, which PictureBox1_DoubleClick uses as its click
	''' position. While dragging, it repaints the grid and draws the rubber-band rectangle from the
	''' start corner to the pointer.
	''' </summary>
	Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
		Dim rWidth As Integer
		Dim rHeight As Integer
		Dim myGraph As Graphics = PictureBox1.CreateGraphics()
		msx = e.X
		msy = e.Y
		If msdwnflg = 1 Then
			cir_rgt_x = e.X
			cir_rgt_y = e.Y
			rWidth = cir_rgt_x - cir_lft_x
			rHeight = cir_rgt_y - cir_lft_y
			' Refresh erases the previous rectangle before the new one is drawn on a Graphics
			' created for this event.
			PictureBox1.Refresh()
			myGraph.DrawRectangle(penColor, cir_lft_x, cir_lft_y, rWidth, rHeight)
		End If
		myGraph.Dispose()
	End Sub

	Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
		If msdwnflg = 1 Then
			msdwnflg = 0
			' Save As is enabled only if the drag went right and down by more than one cell (72 by
			' 32 pixels); a drag up or to the left gives negative sizes and fails the test.
			If lbl_w < cir_rgt_x - cir_lft_x And lbl_h < cir_rgt_y - cir_lft_y Then
				mnuFileSaveAs.Enabled = True
			End If
		End If
	End Sub

	'マウスのＤＯＵＢＬＥＣｌｉｃｋイベントの記述
	Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
		Dim k As Integer
		Dim b As Integer
		'ファイルの抵抗値などを保存するための処理
		mnuFileSaveAs.Enabled = False
		' Clears the red marking left by the last calculation, since any edit makes it stale.
		somojikuro()
		'インピーダンス値の表示の初期化
		imp_rl_lbl.Text = ""
		imp_rl_unit.Text = "Ω"
		kyosu_unit.Text = "＋ｊ"
		imp_ig_lbl.Text = ""
		imp_ig_unit.Text = "Ω"
		abs_imp_lbl.Text = ""
		abs_imp_unit.Text = "Ω"
		isou_kaku.Text = ""
		freq_char_grf.Enabled = False
		'素子を配置する所のＸ、Ｙ座標を出す
		If mlux - sukima_x <= msx And msx <= mlux Then
			' A click in the 4-pixel strip left of column 0 (x 76 to 80) is treated as column 15,
			' the index tateban uses for left-edge links.
			bk_x = max_bk_x + 1
			lbl_left = mlux - sukima_x
		Else
			' Example: msx 240 gives (240 - 80) \ 76 = 2, so lbl_left is 80 + 76 * 2 = 232.
			bk_x = (msx - mlux) \ (lbl_w + sukima_x)
			lbl_left = mlux + (lbl_w + sukima_x) * bk_x
		End If
		' Example: msy 150 gives (150 - 100) \ 40 = 1, so lbl_top is 140.
		bk_y = (msy - mluy) \ (lbl_h + sukima_y)

		'素子を置ける範囲の外を、クリックされた時
		If msx < mlux - sukima_x _
			Or mlux + (lbl_w + sukima_x) * (max_bk_x + 1) < msx _
			Or msy < mluy _
			Or mluy + 27 + (lbl_h + sukima_y) * (max_bk_y) < msy Then
			' The accepted area runs from x 76 to 1220 and from y 100 to 687, the wire level of
			' the bottom row.
			MsgBox("この位置に素子の配置は出来ません", MsgBoxStyle.Exclamation, titlebar_title)
			Exit Sub
		End If

		' The cell's top edge in pixels is needed both for the gap test below and for placing the
		' label.
		lbl_top = mluy + (lbl_h + sukima_y) * bk_y
		'最上行の縦線の位置をクリックされた時
		If mlux - sukima_x <= msx And msx <= mlux _
			And lbl_top + 27 <= msy And msy <= lbl_top + lbl_h + sukima_y Then
			' Clicks in the lower part of a gap, 27 to 40 pixels below the row top, are ignored;
			' only the upper 27 pixels of a gap can take a vertical line.
			Exit Sub
		ElseIf lbl_left + lbl_w <= msx And msx <= lbl_left + lbl_w + sukima_x _
			And lbl_top + 27 <= msy And msy <= lbl_top + lbl_h + sukima_y Then
			Exit Sub
		End If
		'素子の配置
		'「素子をセット」ダイアログボックスをモーダルで起動
		'クリックされた場所に素子が無くて、「素子のセット」ダイアログボックス
		'のシータが２０かつ素子。素子ラベルカウント＋＋が１６以下、横線の配置が
		'「設定する素子」値が４以下、横線に代入する「素子のセット」ダイアログ
		'ボックスの話はここまで。
		If bk_x < 15 And (sosi_count <= sosi_count_Max Or yoko_no <= 16) And lbl_left < msx _
			And msx < lbl_left + lbl_w And lbl_top < msy And msy < lbl_top + lbl_h Then
			'「素子のセット」ダイアログボックスを起動時の処理
			If dlgrlcSet.ShowDialog() = Windows.Forms.DialogResult.OK Then
				'「素子のセット」ダイアログボックスの「抵抗」をクリック＆
				If dlgrlcSet.sel_Image Is dlgrlcSet.Image_r Then
					' While unused value indices remain (r_no at most sosi_No_Max), the element
					' takes the next fresh label slot sosi_count and the next value index r_no.
					If r_no <= sosi_No_Max Then
						lblcnt(bk_x, bk_y).sosino = sosi_count
						lblcnt(bk_x, bk_y).rlcflg = 0
						lblcnt(bk_x, bk_y).rlcno = r_no
						'コンボボックスの単位を判断して、Ｒを代入する
						sosi(sosi_count) = 1
						' The value is stored in ohms, for example 4.7 with ＫΩ becomes 4700. A
						' unit text matching no case leaves r(r_no) unchanged.
						Select Case dlgrlcSet.rut_txt
							Case "ｍΩ"
								r(r_no) = dlgrlcSet.r * 0.001
							Case "Ω"
								r(r_no) = dlgrlcSet.r
							Case "ＫΩ"
								r(r_no) = dlgrlcSet.r * 1000
							Case "ＭΩ"
								r(r_no) = dlgrlcSet.r * 1000000
							Case "ＧΩ"
								r(r_no) = dlgrlcSet.r * 1000000000
						End Select
						' 1000000000000 ohms (1000 ＧΩ) and above is refused. The cell, the slot
						' flag and the value are rolled back before exiting, so neither r_no nor
						' sosi_count advances. Example: 1500 ＧΩ is 1.5e12 and is refused.
						If 1000000000000 <= r(r_no) Then
							MsgBox("抵抗値は１０００ＧΩ未満にして下さい。", MsgBoxStyle.Critical, titlebar_title)
							lblcnt(bk_x, bk_y).sosino = 0
							sosi(sosi_count) = -1
							r(r_no) = -1
							Exit Sub
						End If
						' The counters advance only after the value has passed the limit check.
						r_no = r_no + 1
						With sosilbl(sosi_count)
							' The label shows the value as typed with its unit, not the converted
							' base value.
							.Text = CType(dlgrlcSet.r, String) + dlgrlcSet.rut_txt
							.Font = New Font("Arial", 8.25)
							.TextAlign = ContentAlignment.TopCenter
							.Image = (dlgrlcSet.sel_Image)
							.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
						End With
						'素子カウントラベルのコントロールへの登録
						PictureBox1.Controls.Add(sosilbl(sosi_count))
						' Deletion depends on this handler, which finds the cell again from the
						' label's Bounds.
						AddHandler sosilbl(sosi_count).DoubleClick, AddressOf sosilbl_Doubleclick
						sosi_count = sosi_count + 1
						somojikuro()
						freq_char_grf.Enabled = False
					ElseIf sosi_No_Max + 1 = r_no Then
						' Every index has been handed out once. A freed value index (r(k) = -1,
						' left by a deletion) and a free label slot (sosi(b) = -1, searched from 1
						' to sosi_count_Max - 1) are taken instead, and a fresh Label replaces the
						' one disposed in that slot.
						For k = 0 To sosi_No_Max
							If r(k) = -1 Then
								For b = 1 To sosi_count_Max - 1
									If sosi(b) = -1 Then
										dellblno = b
										sosi(b) = 1
										sosilbl(b) = New Label
										Exit For
									End If
								Next
								lblcnt(bk_x, bk_y).sosino = dellblno
								lblcnt(bk_x, bk_y).rlcflg = 0
								lblcnt(bk_x, bk_y).rlcno = k
								Select Case dlgrlcSet.rut_txt
									Case "ｍΩ"
										r(k) = dlgrlcSet.r * 0.001
									Case "Ω"
										r(k) = dlgrlcSet.r
									Case "ＫΩ"
										r(k) = dlgrlcSet.r * 1000
									Case "ＭΩ"
										r(k) = dlgrlcSet.r * 1000000
									Case "ＧΩ"
										r(k) = dlgrlcSet.r * 1000000000
								End Select
								If 1000000000000 <= r(k) Then
									MsgBox("抵抗値は１０００ＧΩ未満にして下さい。", MsgBoxStyle.Critical, titlebar_title)
									lblcnt(bk_x, bk_y).sosino = 0
									sosi(dellblno) = -1
									r(k) = -1
									' On rejection the fresh label is disposed again and its slot
									' flag reset, so the slot stays available.
									sosilbl(dellblno).Dispose()
									Exit Sub
								End If
								With sosilbl(dellblno)
									.Text = CType(dlgrlcSet.r, String) + dlgrlcSet.rut_txt
									.Font = New Font("Arial", 8.25)
									.TextAlign = ContentAlignment.TopCenter
									.Image = (dlgrlcSet.sel_Image)
									.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
								End With
								'素子カウントラベルのコントロールへの登録
								PictureBox1.Controls.Add(sosilbl(dellblno))
								AddHandler sosilbl(dellblno).DoubleClick, AddressOf sosilbl_Doubleclick
								' Leaving here skips the sosi_count increment made on the
								' fresh-slot path.
								Exit Sub
							End If
						Next
						' Reached only when no r entry from 0 to sosi_No_Max is free.
						MsgBox("これ以上抵抗は配置出来ません", MsgBoxStyle.Critical, titlebar_title)
						Exit Sub
					End If
				ElseIf dlgrlcSet.sel_Image Is dlgrlcSet.Image_l Then
					' Same flow as for resistors but with rlcflg 1 and values in henries, for
					' example 220 with μＨ becomes 0.00022. No upper limit is checked for
					' inductance.
					If l_no <= sosi_No_Max Then
						lblcnt(bk_x, bk_y).sosino = sosi_count
						lblcnt(bk_x, bk_y).rlcflg = 1
						lblcnt(bk_x, bk_y).rlcno = l_no
						'コンボボックスの単位を判断して、Ｒを代入する
						sosi(sosi_count) = 1
						Select Case dlgrlcSet.lut_txt
							Case "ｎＨ"
								l(l_no) = dlgrlcSet.l * 0.000000001
							Case "μＨ"
								l(l_no) = dlgrlcSet.l * 0.000001
							Case "ｍＨ"
								l(l_no) = dlgrlcSet.l * 0.001
							Case "Ｈ"
								l(l_no) = dlgrlcSet.l
						End Select
						l_no = l_no + 1
						With sosilbl(sosi_count)
							.Text = CType(dlgrlcSet.l, String) + dlgrlcSet.lut_txt
							.Font = New Font("Arial", 8.25)
							.TextAlign = ContentAlignment.TopCenter
							.Image = (dlgrlcSet.sel_Image)
							.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
						End With
						'素子カウントラベルのコントロールへの登録
						PictureBox1.Controls.Add(sosilbl(sosi_count))
						AddHandler sosilbl(sosi_count).DoubleClick, AddressOf sosilbl_Doubleclick
						sosi_count = sosi_count + 1
						somojikuro()
						freq_char_grf.Enabled = False
					ElseIf sosi_No_Max + 1 = l_no Then
						For k = 0 To sosi_No_Max
							If l(k) = -1 Then
								For b = 1 To sosi_count_Max - 1
									If sosi(b) = -1 Then
										dellblno = b
										sosi(b) = 1
										sosilbl(b) = New Label
										Exit For
									End If
								Next
								lblcnt(bk_x, bk_y).sosino = dellblno
								lblcnt(bk_x, bk_y).rlcflg = 1
								lblcnt(bk_x, bk_y).rlcno = k
								Select Case dlgrlcSet.lut_txt
									Case "ｎＨ"
										l(k) = dlgrlcSet.l * 0.000000001
									Case "μＨ"
										l(k) = dlgrlcSet.l * 0.000001
									Case "ｍＨ"
										l(k) = dlgrlcSet.l * 0.001
									Case "Ｈ"
										l(k) = dlgrlcSet.l
								End Select
								With sosilbl(dellblno)
									.Text = CType(dlgrlcSet.l, String) + dlgrlcSet.lut_txt
									.Font = New Font("Arial", 8.25)
									.TextAlign = ContentAlignment.TopCenter
									.Image = (dlgrlcSet.sel_Image)
									.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
								End With
								'素子カウントラベルのコントロールへの登録
								PictureBox1.Controls.Add(sosilbl(dellblno))
								AddHandler sosilbl(dellblno).DoubleClick, AddressOf sosilbl_Doubleclick
								Exit Sub
							End If
						Next
						MsgBox("これ以上コイルは配置出来ません", MsgBoxStyle.Critical, titlebar_title)
						Exit Sub
					End If
				ElseIf dlgrlcSet.sel_Image Is dlgrlcSet.Image_c Then
					' Capacitors use rlcflg 2 and farads, for example 10 with ｎＦ becomes 1e-8. No
					' upper limit is checked here either.
					If c_no <= sosi_No_Max Then
						lblcnt(bk_x, bk_y).sosino = sosi_count
						lblcnt(bk_x, bk_y).rlcflg = 2
						lblcnt(bk_x, bk_y).rlcno = c_no
						'コンボボックスの単位を判断して、Ｒを代入する
						sosi(sosi_count) = 1
						Select Case dlgrlcSet.cut_txt
							Case "ＰＦ"
								c(c_no) = dlgrlcSet.c * 0.000000000001
							Case "ｎＦ"
								c(c_no) = dlgrlcSet.c * 0.000000001
							Case "μＦ"
								c(c_no) = dlgrlcSet.c * 0.000001
							Case "Ｆ"
								c(c_no) = dlgrlcSet.c
						End Select
						c_no = c_no + 1
						With sosilbl(sosi_count)
							.Text = CType(dlgrlcSet.c, String) + dlgrlcSet.cut_txt
							.Font = New Font("Arial", 8.25)
							.TextAlign = ContentAlignment.TopCenter
							.Image = (dlgrlcSet.sel_Image)
							.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
						End With
						'素子カウントラベルのコントロールへの登録
						PictureBox1.Controls.Add(sosilbl(sosi_count))
						AddHandler sosilbl(sosi_count).DoubleClick, AddressOf sosilbl_Doubleclick
						sosi_count = sosi_count + 1
						somojikuro()
						freq_char_grf.Enabled = False
					ElseIf sosi_No_Max + 1 = c_no Then
						For k = 0 To sosi_No_Max
							If c(k) = -1 Then
								For b = 1 To sosi_count_Max - 1
									If sosi(b) = -1 Then
										dellblno = b
										sosi(b) = 1
										sosilbl(b) = New Label
										Exit For
									End If
								Next
								lblcnt(bk_x, bk_y).sosino = dellblno
								lblcnt(bk_x, bk_y).rlcflg = 2
								lblcnt(bk_x, bk_y).rlcno = k
								Select Case dlgrlcSet.cut_txt
									Case "ＰＦ"
										c(k) = dlgrlcSet.c * 0.000000000001
									Case "ｎＦ"
										c(k) = dlgrlcSet.c * 0.000000001
									Case "μＦ"
										c(k) = dlgrlcSet.c * 0.000001
									Case "Ｆ"
										c(k) = dlgrlcSet.c
								End Select
								With sosilbl(dellblno)
									.Text = CType(dlgrlcSet.c, String) + dlgrlcSet.cut_txt
									.Font = New Font("Arial", 8.25)
									.TextAlign = ContentAlignment.TopCenter
									.Image = (dlgrlcSet.sel_Image)
									.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
								End With
								'素子カウントラベルのコントロールへの登録
								PictureBox1.Controls.Add(sosilbl(dellblno))
								AddHandler sosilbl(dellblno).DoubleClick, AddressOf sosilbl_Doubleclick
								Exit Sub
							End If
						Next
						MsgBox("これ以上コンデンサは配置出来ません", MsgBoxStyle.Critical, titlebar_title)
						Exit Sub
					End If
				ElseIf dlgrlcSet.sel_Image Is dlgrlcSet.Image_yoko Then
					' Horizontal lines have their own pool. yoko_no numbers fresh labels 1 to 15,
					' and once it reaches 16, entries freed by deletion (yokoflg -1, indices 1 to
					' 15) are reused. yokoban keeps the label number for the cell.
					If yoko_no <= 15 Then
						With yokolbl(yoko_no)
							.Image = (dlgrlcSet.sel_Image)
							.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
						End With
						yokoban(bk_x, bk_y) = yoko_no
						yokoflg(yoko_no) = 1
						'横線ラベルのコントロールへの登録
						PictureBox1.Controls.Add(yokolbl(yoko_no))
						AddHandler yokolbl(yoko_no).DoubleClick, AddressOf yokolbl_Doubleclick
						yoko_no = yoko_no + 1
						somojikuro()
						freq_char_grf.Enabled = False
					ElseIf yoko_no = 16 Then
						For k = 1 To 15
							If yokoflg(k) = -1 Then
								yokoban(bk_x, bk_y) = k
								yokoflg(k) = 1
								yokolbl(k) = New Label
								With yokolbl(k)
									.Image = (dlgrlcSet.sel_Image)
									.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
								End With
								'横線ラベルのコントロールへの登録
								PictureBox1.Controls.Add(yokolbl(k))
								AddHandler yokolbl(k).DoubleClick, AddressOf yokolbl_Doubleclick
								Exit Sub
							End If
						Next
						MsgBox("これ以上、横線の配置は出来ません", MsgBoxStyle.Critical, titlebar_title)
						Exit Sub
					End If
				End If
			End If
			'「縦線」をクリックされた
			'縦線の「セットする縦線」の回数が３０以下 And 縦線有効枠クリック時 And _
			'（（「縦線の配置」Ｘ座標mlux-sukima_x<msx<mlux Or _
			'lbl_left+lbl_w<msx<lbl_left+lbl_w+sukima_x）And _
			'除く左上座標、除く右下座標）
		ElseIf tate_no <= 30 And mluy + lbl_h + sukima_y < msy _
			And (mlux - sukima_x < msx And msx < mlux _
			Or lbl_left + lbl_w < msx And msx < lbl_left + lbl_w + sukima_x) Then
			' The line is 4 pixels wide and 40 high, from lbl_top - 13 to lbl_top + 27, so it
			' joins the wire level of row bk_y - 1 to that of row bk_y. Row 1 (lbl_top 140) gets a
			' line from 127 to 167. The msy test on this branch excludes row 0, which has no row
			' above it.
			With tatelbl(tate_no)
				.Image = (Image_tate)
				If mlux - sukima_x <= msx And msx <= mlux Then
					.SetBounds(lbl_left, lbl_top - (lbl_h + sukima_y - 27), _
						sukima_x, lbl_h + sukima_y)
				Else
					.SetBounds(lbl_left + lbl_w, lbl_top - (lbl_h + sukima_y - 27), _
						sukima_x, lbl_h + sukima_y)
				End If
			End With
			' tateban(bk_x, bk_y) therefore means a link between rows bk_y - 1 and bk_y, right of
			' column bk_x, or on the left edge when bk_x is 15.
			tateban(bk_x, bk_y) = tate_no
			tateflg(tate_no) = 1
			'縦線ラベルのコントロールへの登録
			PictureBox1.Controls.Add(tatelbl(tate_no))
			AddHandler tatelbl(tate_no).DoubleClick, AddressOf tatelbl_Doubleclick
			tate_no = tate_no + 1
			somojikuro()
			freq_char_grf.Enabled = False
		ElseIf tate_no = 31 And mluy + lbl_h + sukima_y < msy _
			And (mlux - sukima_x < msx And msx < mlux _
			Or lbl_left + lbl_w < msx And msx < lbl_left + lbl_w + sukima_x) Then
			' After 30 fresh vertical lines, numbers freed by deletion (tateflg -1, 1 to 30) are
			' reused.
			For k = 1 To 30
				If tateflg(k) = -1 Then
					tateban(bk_x, bk_y) = k
					tateflg(k) = 1
					tatelbl(k) = New Label
					With tatelbl(k)
						.Image = (Image_tate)
						If mlux - sukima_x <= msx And msx <= mlux Then
							.SetBounds(lbl_left, lbl_top - (lbl_h + sukima_y - 27), _
								sukima_x, lbl_h + sukima_y)
						Else
							.SetBounds(lbl_left + lbl_w, lbl_top - (lbl_h + sukima_y - 27), _
								sukima_x, lbl_h + sukima_y)
						End If
					End With
					'縦線ラベルのコントロールへの登録
					PictureBox1.Controls.Add(tatelbl(k))
					AddHandler tatelbl(k).DoubleClick, AddressOf tatelbl_Doubleclick
					Exit Sub
				End If
			Next
			MsgBox("これ以上、縦線の配置は出来ません", MsgBoxStyle.Critical, titlebar_title)
			Exit Sub
		Else
		End If
	End Sub

	'素子ラベルのＤＯＵＢＬＥＣｌｉｃｋイベントの記述
	Private Sub sosilbl_Doubleclick(ByVal sender As Object, ByVal e As EventArgs)
		' Invalidates any selection and repaint; the cell is then recovered from the label itself,
		' since the click position is not passed to this handler.
		mnuFileSaveAs.Enabled = False
		PictureBox1.Refresh()
		Dim rct As Rectangle = CType(sender, Label).Bounds
		' Example: Left 232 and Top 140 give bk_x (232 - 80) \ 76 = 2 and bk_y (140 - 100) \ 40 =
		' 1.
		bk_x = (rct.X - mlux) \ (lbl_w + sukima_x)
		bk_y = (rct.Y - mluy) \ (lbl_h + sukima_y)
		' Freeing the value entry and the slot lets placement reuse both once the counters are
		' exhausted; r_no, l_no, c_no and sosi_count are never decreased.
		dellblno = lblcnt(bk_x, bk_y).sosino
		Dim i As Integer = lblcnt(bk_x, bk_y).rlcflg
		Dim k As Integer = lblcnt(bk_x, bk_y).rlcno
		Select Case i
			Case 0
				r(k) = -1
			Case 1
				l(k) = -1
			Case 2
				c(k) = -1
		End Select
		sosi(dellblno) = -1
		lblcnt(bk_x, bk_y).sosino = 0
		' The label is disposed rather than kept, so a reused slot always gets a new Label.
		sosilbl(dellblno).Dispose()
		somojikuro()
		imp_rl_lbl.Text = ""
		imp_rl_unit.Text = "Ω"
		kyosu_unit.Text = "＋ｊ"
		imp_ig_lbl.Text = ""
		imp_ig_unit.Text = "Ω"
		abs_imp_lbl.Text = ""
		abs_imp_unit.Text = "Ω"
		isou_kaku.Text = ""
		freq_char_grf.Enabled = False
	End Sub

	'横線ラベルのＤＯＵＢＬＥＣｌｉｃｋイベントの記述
	Private Sub yokolbl_Doubleclick(ByVal sender As Object, ByVal e As EventArgs)
		mnuFileSaveAs.Enabled = False
		PictureBox1.Refresh()
		Dim rct As Rectangle = CType(sender, Label).Bounds
		bk_x = (rct.X - mlux) \ (lbl_w + sukima_x)
		bk_y = (rct.Y - mluy) \ (lbl_h + sukima_y)
		' yokoban gives the label number; clearing the cell and the flag frees the number for
		' reuse.
		dellblno = yokoban(bk_x, bk_y)
		yokoflg(dellblno) = -1
		yokoban(bk_x, bk_y) = 0
		yokolbl(dellblno).Dispose()
		somojikuro()
		imp_rl_lbl.Text = ""
		imp_rl_unit.Text = "Ω"
		kyosu_unit.Text = "＋ｊ"
		imp_ig_lbl.Text = ""
		imp_ig_unit.Text = "Ω"
		abs_imp_lbl.Text = ""
		abs_imp_unit.Text = "Ω"
		isou_kaku.Text = ""
		freq_char_grf.Enabled = False
	End Sub

	'縦線ラベルのＤＯＵＢＬＥＣｌｉｃｋイベントの記述
	Private Sub tatelbl_Doubleclick(ByVal sender As Object, ByVal e As EventArgs)
		mnuFileSaveAs.Enabled = False
		PictureBox1.Refresh()
		Dim rct As Rectangle = CType(sender, Label).Bounds
		' A line in the left strip maps back to column 15.
		If mlux - sukima_x <= rct.X And rct.X <= mlux Then
			bk_x = max_bk_x + 1
		Else
			bk_x = (rct.X - mlux) \ (lbl_w + sukima_x)
		End If
		' Adding 13 undoes the -13 offset applied when the line was placed. Example: Top 127 gives
		' (127 + 13 - 100) \ 40 = 1.
		bk_y = (rct.Y + 13 - mluy) \ (lbl_h + sukima_y)
		dellblno = tateban(bk_x, bk_y)
		tateflg(dellblno) = -1
		tateban(bk_x, bk_y) = 0
		tatelbl(dellblno).Dispose()
		somojikuro()
		imp_rl_lbl.Text = ""
		imp_rl_unit.Text = "Ω"
		kyosu_unit.Text = "＋ｊ"
		imp_ig_lbl.Text = ""
		imp_ig_unit.Text = "Ω"
		abs_imp_lbl.Text = ""
		abs_imp_unit.Text = "Ω"
		isou_kaku.Text = ""
		freq_char_grf.Enabled = False
	End Sub

	'「インピーダンス計算」ボタング　クリック時の動作記述
	Private Sub imp_calc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imp_calc.Click
		'１行目の素子をカウントよう
		nolbl = 1
		'並びのカウント用
		bkflg = 0
		' The walk starts from known state: bkflg and the branch flags no2_ct_flg and no3_ct_flg
		' are cleared.
		noyokolbl = 1
		no2_ct_flg = 0
		no3_ct_flg = 0
		' Any run-time error jumps to ERR_PROC, which clears the results and disables the graph
		' button.
		On Error GoTo ERR_PROC
		somojikuro()
		freq_char_grf.Enabled = True
		' Entries of 1000 or more are refused and reset to 60. Below that, the decimals follow the
		' magnitude: three under 10, two under 100, one under 1000.
		If 1000 <= freq_inp.Value Then
			freq_inp.Minimum() = 0.01
			freq_inp.DecimalPlaces = 2
			freq_inp.Text() = 60
			MsgBox("１０００未満の数値を入力して下さい。", MsgBoxStyle.Critical, titlebar_title)
			imp_rl_lbl.Text() = ""
			imp_rl_unit.Text = "Ω"
			kyosu_unit.Text = "＋ｊ"
			imp_ig_lbl.Text = ""
			imp_ig_unit.Text = "Ω"
			abs_imp_lbl.Text = ""
			abs_imp_unit.Text = "Ω"
			isou_kaku.Text = ""
			freq_inp.Focus()
			freq_inp.Select(0, freq_inp.Text.Length)
			Exit Sub
		ElseIf freq_inp.Value < 10 Then
			freq_inp.Minimum = 0.001
			freq_inp.DecimalPlaces = 3
		ElseIf 10 <= freq_inp.Value And freq_inp.Value < 100 Then
			freq_inp.Minimum = 0.01
			freq_inp.DecimalPlaces = 2
		ElseIf 100 <= freq_inp.Value And freq_inp.Value < 1000 Then
			freq_inp.Minimum = 0.1
			freq_inp.DecimalPlaces = 1
		Else
		End If
		' f is in hertz, for example 60 with ＫＨｚ gives 60000.
		f = CType(freq_inp.Value(), Double)
		Select Case freq_unit.Text
			Case "Ｈｚ"
				f = f * 1
			Case "ＫＨｚ"
				f = f * 1000
			Case "ＭＨｚ"
				f = f * 1000000
			Case "ＧＨｚ"
				f = f * 1000000000
		End Select
		'１個の素子で粒線か素子ラベルかを判断する処理始まり
		For bk_x = 0 To max_bk_x
			' Searches columns left to right and rows top to bottom for the first occupied cell.
			' Exit For leaves bk_x and bk_y on that cell. If the scan reaches cell (14, 14) and it
			' is empty, the grid has nothing to compute.
			For bk_y = 0 To max_bk_y
				If yokoban(bk_x, bk_y) > 0 Then
					noyokolbl = 0
					nolbl = 1
					Exit For
				ElseIf sosi(lblcnt(bk_x, bk_y).sosino) > 0 Then
					nolbl = 0
					noyokolbl = 1
					Exit For
				ElseIf bk_x = max_bk_x And bk_y = max_bk_y Then
					MsgBox("素子を配置してください。", MsgBoxStyle.Exclamation, titlebar_title)
					freq_char_grf.Enabled = False
					Exit Sub
				End If
			Next bk_y
			If noyokolbl = 0 Or nolbl = 0 Then
				Exit For
			End If
		Next bk_x
		' Remembers the start cell, because the probe step below moves bk_x and bk_y.
		ct_bk_x = bk_x
		ct_bk_y = bk_y
		'No.1素子の前に素子が置けるか、二素子の並列回路かを判断する。
		paracalc()
		' za must hold the running series total before each para_seri_cal call, which adds the
		' next column to it.
		za = z
		If no2_ct_flg = 1 Then
			no4_ct_flg = 1
			no2_ct_flg = 0
		Else
			no4_ct_flg = 0
		End If
		' para_seri_cal runs once here as a probe from the start cell. Position and flags are
		' restored straight afterwards from ct_bk_x, ct_bk_y and the buffers it saved, so its
		' lasting effect is on the branch flag no2_ct_flg.
		para_seri_cal()
		bk_x = ct_bk_x
		bk_y = ct_bk_y
		nolbl = sosi_lbl_buff
		noyokolbl = yoko_lbl_buff
		' Recomputes the start column. The branch taken decides only the no2_ct_flg value passed
		' to seri_unit_seri_cal; when both the start and the probe raised a branch, the graph
		' button is also disabled.
		If no4_ct_flg = 1 And no2_ct_flg = 1 Then
			paracalc()
			za = z
			no2_ct_flg = 0
			freq_char_grf.Enabled = False
		ElseIf no4_ct_flg = 1 And no2_ct_flg = 0 Then
			paracalc()
			za = z
			no2_ct_flg = 1
		ElseIf no4_ct_flg = 0 Then
			paracalc()
			za = z
			no2_ct_flg = 0
		End If
		' Walks the rest of the grid and leaves the impedance of the whole layout in z.
		seri_unit_seri_cal()
		Dim abs_imp As Double
		' These local abs_imp and isou hide the Public fields of the same names, so this button
		' does not change the values the Friend routines publish.
		abs_imp = Math.Sqrt(z.real ^ 2 + z.image ^ 2)

		' Magnitudes above 1e11 ohms are refused.
		If 100000000000.0# < abs_imp Then
			MsgBox("インピーダンスが大きすぎます。計算出来ません。", MsgBoxStyle.Critical, titlebar_title)
			somojikuro()
			imp_rl_lbl.Text = ""
			imp_rl_unit.Text = "Ω"
			kyosu_unit.Text = "＋ｊ"
			imp_ig_lbl.Text = ""
			imp_ig_unit.Text = "Ω"
			abs_imp_lbl.Text = ""
			abs_imp_unit.Text = "Ω"
			isou_kaku.Text = ""
			freq_char_grf.Enabled = False
			Exit Sub
		End If

		' Each part is scaled into the 0-to-1000 range before yukou_4, which returns 0 for 1000 or
		' more. Example: z.real -2500 takes the ＫΩ branch, 2500 / 1000 = 2.5, and is shown as
		' -2.5.
		If Abs(z.real) < 1000 Then
			If 0 <= z.real Then
				imp_rl_lbl.Text() = yukou_4(Abs(z.real))
			Else
				imp_rl_lbl.Text() = -1 * yukou_4(Abs(z.real))
			End If
			imp_rl_unit.Text = "Ω"
		ElseIf 1000 <= Abs(z.real) And Abs(z.real) < 1000000 Then
			If 0 < z.real Then
				imp_rl_lbl.Text() = yukou_4(Abs(z.real / 1000))
			Else
				imp_rl_lbl.Text() = -1 * yukou_4(Abs(z.real / 1000))
			End If
			imp_rl_unit.Text = "ＫΩ"
		ElseIf 1000000 <= Abs(z.real) And Abs(z.real) < 1000000000 Then
			If 0 < z.real Then
				imp_rl_lbl.Text() = yukou_4(Abs(z.real / 1000000))
			Else
				imp_rl_lbl.Text() = -1 * yukou_4(Abs(z.real / 1000000))
			End If
			imp_rl_unit.Text = "ＭΩ"
		ElseIf 1000000000 <= Abs(z.real) Then
			If 0 < z.real Then
				imp_rl_lbl.Text() = yukou_4(Abs(z.real / 1000000000))
			Else
				imp_rl_lbl.Text() = -1 * yukou_4(Abs(z.real / 1000000000))
			End If
			imp_rl_unit.Text = "ＧΩ"
		Else
		End If

		' The imaginary part is shown without a sign; the sign is shown by kyosu_unit below.
		If Abs(z.image) < 1000 Then
			imp_ig_lbl.Text() = yukou_4(Abs(z.image))
			imp_ig_unit.Text = "Ω"
		ElseIf 1000 <= Abs(z.image) And Abs(z.image) < 1000000 Then
			imp_ig_lbl.Text() = yukou_4(Abs(z.image / 1000))
			imp_ig_unit.Text = "ＫΩ"
		ElseIf 1000000 <= Abs(z.image) And Abs(z.image) < 1000000000 Then
			imp_ig_lbl.Text() = yukou_4(Abs(z.image / 1000000))
			imp_ig_unit.Text = "ＭΩ"
		ElseIf 1000000000 <= Abs(z.image) Then
			imp_ig_lbl.Text() = yukou_4(Abs(z.image / 1000000000))
			imp_ig_unit.Text = "ＧΩ"
		Else
		End If

		If abs_imp < 1000 Then
			abs_imp_lbl.Text() = yukou_4(abs_imp)
			abs_imp_unit.Text = "Ω"
		ElseIf 1000 <= abs_imp And abs_imp < 1000000 Then
			abs_imp_lbl.Text() = yukou_4(abs_imp / 1000)
			abs_imp_unit.Text = "ＫΩ"
		ElseIf 1000000 <= abs_imp And abs_imp < 1000000000 Then
			abs_imp_lbl.Text() = yukou_4(abs_imp / 1000000)
			abs_imp_unit.Text = "ＭΩ"
		ElseIf 1000000000 <= abs_imp Then
			abs_imp_lbl.Text() = yukou_4(abs_imp / 1000000000)
			abs_imp_unit.Text = "ＧΩ"
		Else
		End If
		'ここからが位相角の表示の処理
		Dim isou As Double
		' The phase in degrees comes from Atan(image / real) with quadrant corrections: 3 + j4
		' gives 53.13, -1 - j1 gives 45 - 180 = -135, and -1 + j1 gives -45 + 180 = 135. A
		' negative angle is negated before yukou_4 and multiplied by -1 again for display, and
		' kyosu_unit shows －ｊ.
		If z.real = 0 And 0 < z.image Then
			isou = 90
			kyosu_unit.Text() = "＋ｊ"
			isou_kaku.Text() = yukou_4(isou)
		ElseIf z.real = 0 And z.image < 0 Then
			isou = -90
			isou = -1 * isou
			kyosu_unit.Text() = "－ｊ"
			isou_kaku.Text() = -1 * yukou_4(isou)
		ElseIf z.real = 0 And z.image = 0 Then
			isou = 0
			kyosu_unit.Text = "＋ｊ"
			isou_kaku.Text = yukou_4(isou)
		ElseIf 0 < z.real Then
			isou = Math.Atan(z.image / z.real) * 180 / impcalc.PI
			If 0 <= isou Then
				kyosu_unit.Text() = "＋ｊ"
				isou_kaku.Text() = yukou_4(isou)
			ElseIf isou < 0 Then
				isou = -1 * isou
				kyosu_unit.Text() = "－ｊ"
				isou_kaku.Text() = -1 * yukou_4(isou)
			End If
		ElseIf z.real < 0 And z.image < 0 Then
			isou = Math.Atan(z.image / z.real) * 180 / impcalc.PI
			isou = isou - 180
			isou = -1 * isou
			kyosu_unit.Text() = "－ｊ"
			isou_kaku.Text() = -1 * yukou_4(isou)
		ElseIf z.real < 0 And 0 < z.image Then
			isou = Math.Atan(z.image / z.real) * 180 / impcalc.PI
			isou = isou + 180
			kyosu_unit.Text() = "＋ｊ"
			isou_kaku.Text() = yukou_4(isou)
		Else
		End If
' Normal completion leaves here, before the error block.
EXIT_PROC:
		Exit Sub
		'＊　エラー処理　＊
ERR_PROC:
		MsgBox("エラー発生", MsgBoxStyle.Critical, titlebar_title)
		somojikuro()
		imp_rl_lbl.Text = ""
		imp_rl_unit.Text = "Ω"
		kyosu_unit.Text = "＋ｊ"
		imp_ig_lbl.Text = ""
		imp_ig_unit.Text = "Ω"
		abs_imp_lbl.Text = ""
		abs_imp_unit.Text = "Ω"
		isou_kaku.Text = ""
		freq_char_grf.Enabled = False
		' Resume returns to EXIT_PROC and clears the error state.
		Resume EXIT_PROC
	End Sub

	'「インピーダンス周波数特性」ボタンクリック時の動作記述
	Private Sub freq_char_grf_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles freq_char_grf.Click
		' Shows freq_chr_grf modeless with this form as owner and disables this form, so the grid
		' and frequency cannot be edited while it is open; this method does not enable the form
		' again.
		Dim grfform As New freq_chr_grf
		grfform.Owner = Me
		Enabled = False
		grfform.Show()
	End Sub

	'「インピーダンス周波数特性」を描画するための処理記述
	Friend Sub impgrfcal()
		'１行目の素子をカウントよう
		nolbl = 1
		'並びのカウント用
		bkflg = 0
		' Same grid walk as imp_calc_Click, but with no frequency checks and no display: it uses
		' whatever the Public f holds and publishes only the magnitude in the Public abs_imp.
		' Errors are swallowed, because ERR_PROC only resumes at EXIT_PROC.
		noyokolbl = 1
		no2_ct_flg = 0
		no3_ct_flg = 0
		On Error GoTo ERR_PROC
		'１個の素子で粒線か素子ラベルかを判断する処理始まり
		For bk_x = 0 To max_bk_x
			For bk_y = 0 To max_bk_y
				If yokoban(bk_x, bk_y) > 0 Then
					noyokolbl = 0
					nolbl = 1
					Exit For
				ElseIf sosi(lblcnt(bk_x, bk_y).sosino) > 0 Then
					nolbl = 0
					noyokolbl = 1
					Exit For
				ElseIf bk_x = max_bk_x And bk_y = max_bk_y Then
					MsgBox("素子を配置してください。", MsgBoxStyle.Exclamation, titlebar_title)
					Exit Sub
				End If
			Next bk_y
			If noyokolbl = 0 Or nolbl = 0 Then
				Exit For
			End If
		Next bk_x
		ct_bk_x = bk_x
		ct_bk_y = bk_y
		'No.1素子の前に素子が置けるか、二素子の並列回路かを判断する。
		paracalc()
		za = z
		If no2_ct_flg = 1 Then
			no4_ct_flg = 1
			no2_ct_flg = 0
		Else
			no4_ct_flg = 0
		End If
		para_seri_cal()
		bk_x = ct_bk_x
		bk_y = ct_bk_y
		nolbl = sosi_lbl_buff
		noyokolbl = yoko_lbl_buff
		If no4_ct_flg = 1 And no2_ct_flg = 1 Then
			paracalc()
			za = z
			no2_ct_flg = 0
		ElseIf no4_ct_flg = 1 And no2_ct_flg = 0 Then
			paracalc()
			za = z
			no2_ct_flg = 1
		ElseIf no4_ct_flg = 0 Then
			paracalc()
			za = z
			no2_ct_flg = 0
		End If
		seri_unit_seri_cal()
		' abs_imp is the only result published here; isou is left as it was.
		abs_imp = Math.Sqrt(z.real ^ 2 + z.image ^ 2)
EXIT_PROC:
		Exit Sub
		'＊　エラー処理　＊
ERR_PROC:
		Resume EXIT_PROC
	End Sub

	'「インピーダンス位相特性」を描画するための処理記述
	Friend Sub phsgrfcal()
		'１行目の素子をカウントよう
		nolbl = 1
		'並びのカウント用
		bkflg = 0
		' Same walk again, this time publishing the signed phase in the Public isou, from -180 to
		' 180 degrees; unlike the button, it keeps the sign in the number itself.
		noyokolbl = 1
		no2_ct_flg = 0
		no3_ct_flg = 0
		On Error GoTo ERR_PROC
		'１個の素子で粒線か素子ラベルかを判断する処理始まり
		For bk_x = 0 To max_bk_x
			For bk_y = 0 To max_bk_y
				If yokoban(bk_x, bk_y) > 0 Then
					noyokolbl = 0
					nolbl = 1
					Exit For
				ElseIf sosi(lblcnt(bk_x, bk_y).sosino) > 0 Then
					nolbl = 0
					noyokolbl = 1
					Exit For
				ElseIf bk_x = max_bk_x And bk_y = max_bk_y Then
					MsgBox("素子を配置してください。", MsgBoxStyle.Exclamation, titlebar_title)
					Exit Sub
				End If
			Next bk_y
			If noyokolbl = 0 Or nolbl = 0 Then
				Exit For
			End If
		Next bk_x
		ct_bk_x = bk_x
		ct_bk_y = bk_y
		'No.1素子の前に素子が置けるか、二素子の並列回路かを判断する。
		paracalc()
		za = z
		If no2_ct_flg = 1 Then
			no4_ct_flg = 1
			no2_ct_flg = 0
		Else
			no4_ct_flg = 0
		End If
		para_seri_cal()
		bk_x = ct_bk_x
		bk_y = ct_bk_y
		nolbl = sosi_lbl_buff
		noyokolbl = yoko_lbl_buff
		If no4_ct_flg = 1 And no2_ct_flg = 1 Then
			paracalc()
			za = z
			no2_ct_flg = 0
		ElseIf no4_ct_flg = 1 And no2_ct_flg = 0 Then
			paracalc()
			za = z
			no2_ct_flg = 1
		ElseIf no4_ct_flg = 0 Then
			paracalc()
			za = z
			no2_ct_flg = 0
		End If
		seri_unit_seri_cal()
		If z.real = 0 And 0 < z.image Then
			isou = 90
		ElseIf z.real = 0 And z.image < 0 Then
			isou = -90
		ElseIf z.real = 0 And z.image = 0 Then
			isou = 0
		ElseIf 0 < z.real Then
			isou = Math.Atan(z.image / z.real) * 180 / impcalc.PI
		ElseIf z.real < 0 And z.image < 0 Then
			' Example: z = -1 - j1 gives Atan(1) = 45 degrees, then 45 - 180 = -135.
			isou = Math.Atan(z.image / z.real) * 180 / impcalc.PI
			isou = isou - 180
		ElseIf z.real < 0 And 0 < z.image Then
			isou = Math.Atan(z.image / z.real) * 180 / impcalc.PI
			isou = isou + 180
		Else
		End If
EXIT_PROC:
		Exit Sub
		'＊　エラー処理　＊
ERR_PROC:
		Resume EXIT_PROC
	End Sub

	'絶対インピーダンス、位相特性を描画するための処理記述
	Friend Sub prvimpphscal()
		'１行目の素子をカウントよう
		nolbl = 1
		'並びのカウント用
		bkflg = 0
		' Publishes both abs_imp and isou from a single walk, so a caller that needs both makes
		' one traversal.
		noyokolbl = 1
		no2_ct_flg = 0
		no3_ct_flg = 0
		On Error GoTo ERR_PROC
		'１個の素子で粒線か素子ラベルかを判断する処理始まり
		For bk_x = 0 To max_bk_x
			For bk_y = 0 To max_bk_y
				If yokoban(bk_x, bk_y) > 0 Then
					noyokolbl = 0
					nolbl = 1
					Exit For
				ElseIf sosi(lblcnt(bk_x, bk_y).sosino) > 0 Then
					nolbl = 0
					noyokolbl = 1
					Exit For
				ElseIf bk_x = max_bk_x And bk_y = max_bk_y Then
					MsgBox("素子を配置してください。", MsgBoxStyle.Exclamation, titlebar_title)
					Exit Sub
				End If
			Next bk_y
			If noyokolbl = 0 Or nolbl = 0 Then
				Exit For
			End If
		Next bk_x
		ct_bk_x = bk_x
		ct_bk_y = bk_y
		'No.1素子の前に素子が置けるか、二素子の並列回路かを判断する。
		paracalc()
		za = z
		If no2_ct_flg = 1 Then
			no4_ct_flg = 1
			no2_ct_flg = 0
		Else
			no4_ct_flg = 0
		End If
		para_seri_cal()
		bk_x = ct_bk_x
		bk_y = ct_bk_y
		nolbl = sosi_lbl_buff
		noyokolbl = yoko_lbl_buff
		If no4_ct_flg = 1 And no2_ct_flg = 1 Then
			paracalc()
			za = z
			no2_ct_flg = 0
		ElseIf no4_ct_flg = 1 And no2_ct_flg = 0 Then
			paracalc()
			za = z
			no2_ct_flg = 1
		ElseIf no4_ct_flg = 0 Then
			paracalc()
			za = z
			no2_ct_flg = 0
		End If
		seri_unit_seri_cal()
		abs_imp = Math.Sqrt(z.real ^ 2 + z.image ^ 2)
		If z.real = 0 And 0 < z.image Then
			isou = 90
		ElseIf z.real = 0 And z.image < 0 Then
			isou = -90
		ElseIf z.real = 0 And z.image = 0 Then
			isou = 0
		ElseIf 0 < z.real Then
			isou = Math.Atan(z.image / z.real) * 180 / impcalc.PI
		ElseIf z.real < 0 And z.image < 0 Then
			isou = Math.Atan(z.image / z.real) * 180 / impcalc.PI
			isou = isou - 180
		ElseIf z.real < 0 And 0 < z.image Then
			isou = Math.Atan(z.image / z.real) * 180 / impcalc.PI
			isou = isou + 180
		Else
		End If
EXIT_PROC:
		Exit Sub
		'＊　エラー処理　＊
ERR_PROC:
		Resume EXIT_PROC
	End Sub

	'単位直列部同士がある場合後段の素子側から計算していく＊＊＊＊＊＊＊＊＊＊＊
	Private Sub seri_unit_seri_cal()
		' unit_seri_cal handles the first run from the current cell and records its last cell in
		' no1_r_bk_x and no1_r_bk_y, where the loop below resumes.
		unit_seri_cal()
		bk_x = no1_r_bk_x
		bk_y = no1_r_bk_y
		za = z
		no2_ct_flg = 0
		'点の確定
		While bk_x < max_bk_x
			' A probe step: if nothing follows (both flags 1), the walk is finished. Otherwise the
			' step is undone from backup_bk_x, backup_bk_y and the buffers, and unit_seri_cal
			' processes the next run. The loop also stops once bk_x reaches the last column.
			para_seri_cal()
			If nolbl = 1 And noyokolbl = 1 Then
				Exit While
			Else
				bk_x = backup_bk_x
				bk_y = backup_bk_y
				nolbl = sosi_lbl_buff
				noyokolbl = yoko_lbl_buff
				If no2_ct_flg = 1 Then
					no2_ct_flg = 0
				End If
				unit_seri_cal()
				bk_x = no1_r_bk_x
				bk_y = no1_r_bk_y
				za = z
			End If
		End While
	End Sub

	''' <summary>
	''' zx keeps the series total from before any branch, so the branch result can be added to it
	''' with seriimp at the end.
	''' </summary>
	Private Sub unit_seri_cal()
		Dim k As Integer
		Dim h As Integer
		Dim zx As FUKUSOSU
		zx = za
		'次の点の先の素子を求める
		If no2_ct_flg = 0 Then
			' Steps right one column at a time. A step that raises no2_ct_flg is undone and stops
			' the loop, and so does a dead end; each accepted step updates za and zx and records
			' its cell in no1_r_bk_x and no1_r_bk_y.
			For k = bk_x + 1 To max_bk_x
				para_seri_cal()
				If no2_ct_flg = 1 Then
					bk_x = backup_bk_x
					bk_y = backup_bk_y
					nolbl = sosi_lbl_buff
					noyokolbl = yoko_lbl_buff
					Exit For
				Else
					If nolbl = 1 And noyokolbl = 1 Then
						Exit For
					End If
				End If
				za = z
				zx = z
				no1_r_bk_x = bk_x
				no1_r_bk_y = bk_y
			Next
			' For a branch: move one column right and find the first occupied cell from there,
			' with the same column-major scan used at the start. paracalc then computes that
			' column, and no1_no2_paracalc folds the branch group.
			If no2_ct_flg = 1 Then
				bk_x = bk_x + 1
				For k = bk_x To max_bk_x
					For h = 0 To max_bk_y
						If yokoban(k, h) > 0 Then
							noyokolbl = 0
							nolbl = 1
							Exit For
						ElseIf sosi(lblcnt(k, h).sosino) > 0 Then
							nolbl = 0
							noyokolbl = 1
							Exit For
						ElseIf k = max_bk_x And h = max_bk_y Then
							MsgBox("素子を配置してください。", MsgBoxStyle.Exclamation, titlebar_title)
							Exit Sub
						End If
					Next h
					If noyokolbl = 0 Or nolbl = 0 Then
						Exit For
					End If
				Next k
				' After Exit For, k and h still hold the cell that was found.
				bk_x = k
				bk_y = h
				paracalc()
				za = z
				no1_no2_paracalc()

				' re_cal_flg is raised when a branch ends on the same row as the run or meets
				' another branch while stepping; recalc then redoes the group from its saved
				' start.
				If re_cal_flg = 1 Then
					recalc()
				End If

				' The group result zb is added in series to zx, the total from before the branch.
				zb = z
				za = zx
				z.real = impedance.seriimp(za.real, za.image, zb.real, zb.image).real
				z.image = impedance.seriimp(za.real, za.image, zb.real, zb.image).image
			End If
		ElseIf no2_ct_flg = 1 Then
			' Entered with a branch already pending, so only the branch group is combined and z is
			' left as its result.
			no1_no2_paracalc()
			If re_cal_flg = 1 Then
				recalc()
			End If
		Else
		End If
	End Sub

	''' <summary>
	''' Recomputes a branch group from the start saved in back_no1_no2_ct_bk_x/_y. ze is the first
	''' run's total, each earlier branch total zd is folded into ze with paraimp, and then the part
	''' from back_no2_x/back_no2_y onward (zf, from reseri_unit_seri_cal) is folded in as well.
	''' </summary>
	Private Sub recalc()
		bk_x = back_no1_no2_ct_bk_x
		bk_y = back_no1_no2_ct_bk_y
		' The cell type is read again from the grid, because the flags still hold whatever the
		' last step left.
		If 0 < yokoban(bk_x, bk_y) Then
			noyokolbl = 0
			nolbl = 1
		ElseIf 0 < sosi(lblcnt(bk_x, bk_y).sosino) Then
			nolbl = 0
			noyokolbl = 1
		End If
		paracalc()
		za = z
		'行の確定
		Dim k As Integer
		' Walks right while the branch flag stays raised, as no1_no2_paracalc does, to find where
		' the first run ends.
		For k = bk_x + 1 To max_bk_x
			para_seri_cal()
			If no2_ct_flg = 0 OrElse (nolbl = 1 And noyokolbl = 1) Then
				Exit For
			End If
			za = z
		Next k
		no1_r_bk_x = bk_x
		no1_r_bk_y = bk_y
		ze = z
		re_cal_flg = 0
		bk_x = no2_ct_bk_x
		bk_y = no2_ct_bk_y
		For i As Integer = bk_y To back_no2_y
			'点の確定
			bk_x = no2_ct_bk_x
			bk_y = no2_ct_bk_y
			' back_no2_y is the row where the group's last branch starts. The branches before it
			' are folded here, and that last one is handled after the loop.
			If bk_y = back_no2_y Then Exit For
			no2_grp_pscal()
			If re_cal_flg = 1 Then Exit For
			z.real = impedance.paraimp(ze.real, ze.image, zd.real, zd.image).real
			z.image = impedance.paraimp(ze.real, ze.image, zd.real, zd.image).image
			ze = z
			' Moves on to the next chained branch, which no2_grp_pscal recorded in no3_ct_flg and
			' no3_ct_bk_x/_y.
			no2_ct_flg = no3_ct_flg
			no2_ct_bk_x = no3_ct_bk_x
			no2_ct_bk_y = no3_ct_bk_y
		Next i
		bk_x = back_no2_x
		bk_y = back_no2_y
		no2_ct_flg = 0
		If 0 < yokoban(bk_x, bk_y) Then
			noyokolbl = 0
			nolbl = 1
		ElseIf 0 < sosi(lblcnt(bk_x, bk_y).sosino) Then
			nolbl = 0
			noyokolbl = 1
		End If
		paracalc()
		za = z
		reseri_unit_seri_cal()
		zf = z
		' A zero zf forces a zero result instead of passing a 0+0j operand to paraimp.
		If zf.real = 0 And zf.image = 0 Then
			z.real = 0
			z.image = 0
			Exit Sub
		End If
		z.real = impedance.paraimp(ze.real, ze.image, zf.real, zf.image).real
		z.image = impedance.paraimp(ze.real, ze.image, zf.real, zf.image).image
	End Sub

	'再度単位直列部同士がある場合後段の素子側から計算していく
	Private Sub reseri_unit_seri_cal()
		' Copies no1_r_bk into no10_r_bk so the inner walk stops at the column where the first run
		' ended. It is restored at the end because reunit_seri_cal overwrites no1_r_bk_x and
		' no1_r_bk_y.
		no10_r_bk_x = no1_r_bk_x
		no10_r_bk_y = no1_r_bk_y
		reunit_seri_cal()
		bk_x = no1_r_bk_x
		bk_y = no1_r_bk_y
		za = z
		no2_ct_flg = 0
		'点の確定
		While bk_x < no10_r_bk_x
			para_seri_cal()
			If nolbl = 1 And noyokolbl = 1 Then
				Exit While
			Else
				bk_x = backup_bk_x
				bk_y = backup_bk_y
				nolbl = sosi_lbl_buff
				noyokolbl = yoko_lbl_buff
				If no2_ct_flg = 1 Then
					no2_ct_flg = 0
				End If
				reunit_seri_cal()
				bk_x = no1_r_bk_x
				bk_y = no1_r_bk_y
				za = z
			End If
		End While
		no1_r_bk_x = no10_r_bk_x
		no1_r_bk_y = no10_r_bk_y
	End Sub

	'再々度単位直列部同士がある場合後段の素子側から計算していく
	Private Sub reunit_seri_cal()
		' Same as unit_seri_cal but bounded by no10_r_bk_x and without recalc: when a further
		' regrouping would be needed, it only clears the red marking and disables the graph
		' button.
		Dim k As Integer
		Dim h As Integer
		Dim zx As FUKUSOSU
		zx = za
		'次の点の先の素子を求める
		If no2_ct_flg = 0 Then
			For k = bk_x + 1 To no10_r_bk_x
				para_seri_cal()
				' h keeps the row of the last step for the branch start below, because no column
				' scan is done on this path.
				h = bk_y
				If no2_ct_flg = 1 Then
					bk_x = backup_bk_x
					bk_y = backup_bk_y
					nolbl = sosi_lbl_buff
					noyokolbl = yoko_lbl_buff
					Exit For
				Else
					If nolbl = 1 And noyokolbl = 1 Then
						Exit For
					End If
				End If
				za = z
				zx = z
				no1_r_bk_x = bk_x
				no1_r_bk_y = bk_y
			Next
			If no2_ct_flg = 1 Then
				bk_x = bk_x + 1
				bk_y = h
				If 0 < yokoban(bk_x, bk_y) Then
					noyokolbl = 0
					nolbl = 1
				ElseIf 0 < sosi(lblcnt(bk_x, bk_y).sosino) Then
					nolbl = 0
					noyokolbl = 1

				End If
				paracalc()
				za = z
				no1_no2_paracalc()

				If re_cal_flg = 1 Then
					somojikuro()
					freq_char_grf.Enabled = False
				End If

				zb = z
				za = zx
				z.real = impedance.seriimp(za.real, za.image, zb.real, zb.image).real
				z.image = impedance.seriimp(za.real, za.image, zb.real, zb.image).image
			End If
		ElseIf no2_ct_flg = 1 Then
			no1_no2_paracalc()
			If re_cal_flg = 1 Then
				somojikuro()
				freq_char_grf.Enabled = False
			End If
			' With a branch pending on entry, the result is zc, the first run's total from
			' no1_no2_paracalc.
			z = zc
		Else
		End If
	End Sub

	''' <summary>
	''' Combines a group made of the run from the current cell (total zc) and each branch starting
	''' at no2_ct_bk_x/_y, chained through no3_ct_*. A branch is folded in with paraimp only if it
	''' ends in the same column as the run and the right-hand links in that column join every row
	''' between them; otherwise the loop stops.
	''' </summary>
	Private Sub no1_no2_paracalc()
		' Saved for recalc, which restarts the group from this cell.
		back_no1_no2_ct_bk_x = bk_x
		back_no1_no2_ct_bk_y = bk_y
		'行の確定
		Dim wk_bk_x As Integer
		Dim k As Integer
		Dim wk_bk_y As Integer
		Dim h As Integer
		For k = bk_x + 1 To max_bk_x
			para_seri_cal()
			If no2_ct_flg = 0 OrElse (nolbl = 1 And noyokolbl = 1) Then
				Exit For
			End If
			za = z
		Next k
		' wk_bk_x and wk_bk_y keep the run's end, because the branch loop moves no1_r_bk_x/_y;
		' they are put back after the loop.
		no1_r_bk_x = bk_x
		no1_r_bk_y = bk_y
		wk_bk_x = no1_r_bk_x
		wk_bk_y = no1_r_bk_y
		zc = z
		' paranotflg 1 marks a 0+0j run; a later match then gives a zero result instead of calling
		' paraimp.
		If zc.real = 0 And zc.image = 0 Then
			paranotflg = 1
		End If
		no2_ct_flg = 1
		back_no2_x = no2_ct_bk_x
		back_no2_y = no2_ct_bk_y
		bk_x = no2_ct_bk_x
		bk_y = no2_ct_bk_y

		' h only limits the number of rounds. The position comes from no2_ct_bk_x/_y, which move
		' to the next chained branch at the end of each round.
		For h = bk_y To max_bk_y
			If no2_ct_flg = 1 Then
				bk_x = no2_ct_bk_x
				bk_y = no2_ct_bk_y
				no2_ct_flg = 0
				no2_grp_pscal()
				If re_cal_flg = 1 Then
					back_no2_x = no2_ct_bk_x
					back_no2_y = no2_ct_bk_y
					Exit For
				End If
				' Joined only if the branch ends in the run's column and tateban(bk_x, k) is
				' nonzero for every row from one below the run's end down to the branch row.
				' Example: a run ending at row 2 and a branch ending at row 4 need links at rows 3
				' and 4.
				If no1_r_bk_y < bk_y Then
					If bk_x = no1_r_bk_x Then
						For k = no1_r_bk_y + 1 To bk_y
							If 0 < tateban(bk_x, k) Then
								no1_no2_paraflg = 1
							Else
								no1_no2_paraflg = 0
								Exit For
							End If
						Next
					Else
						no1_no2_paraflg = 0
					End If
				ElseIf no1_r_bk_y = bk_y Then
					' A branch ending on the same row as the run is not joined here, so the group
					' is marked for recalc.
					no1_no2_paraflg = 0
					re_cal_flg = 1
				End If
				If no1_no2_paraflg = 1 Then
					' A joined branch becomes the new end, so the next branch must be linked down
					' from it.
					no1_r_bk_x = bk_x
					no1_r_bk_y = bk_y
				End If
				If no1_no2_paraflg = 1 And paranotflg = 0 Then
					z.real = impedance.paraimp(zc.real, zc.image, zd.real, zd.image).real
					z.image = impedance.paraimp(zc.real, zc.image, zd.real, zd.image).image
					back_no2_x = no2_ct_bk_x
					back_no2_y = no2_ct_bk_y
				ElseIf no1_no2_paraflg = 1 And paranotflg = 1 Then
					z.real = 0
					z.image = 0
					zc = z
					paranotflg = 0
					Exit For
				ElseIf no1_no2_paraflg = 0 Then
					' An unjoined branch with no recalc pending clears the red marking and
					' disables the graph button before stopping.
					If re_cal_flg = 0 Then
						somojikuro()
						freq_char_grf.Enabled = False
						Exit For
					Else
						Exit For
					End If
				End If
				zc = z
			Else
				' No branch is pending, so the chain position is reset to 0.
				no3_ct_bk_x = 0
				no3_ct_bk_y = 0
				Exit For
			End If
			no2_ct_flg = no3_ct_flg
			no2_ct_bk_x = no3_ct_bk_x
			no2_ct_bk_y = no3_ct_bk_y
		Next

		' Restores the run's end and moves to the last chained branch position, clearing the
		' per-group flags for the next group.
		no1_r_bk_x = wk_bk_x
		no1_r_bk_y = wk_bk_y
		bk_x = no3_ct_bk_x
		bk_y = no3_ct_bk_y
		no2_ct_flg = 0
		no1_no2_paraflg = 0
		paranotflg = 0
	End Sub

	''' <summary>
	''' Computes the total zd of the branch starting at no2_ct_bk_x/_y, stepping right no further
	''' than no1_r_bk_x, the column where the first run ended. A further branch found by paracalc is
	''' recorded in no3_ct_* for the caller's chain; one met while stepping raises re_cal_flg and
	''' stops.
	''' </summary>
	Private Sub no2_grp_pscal()
		' The cell type is read from the grid; if a cell has both, the element takes precedence
		' over the horizontal line.
		If 0 < sosi(lblcnt(bk_x, bk_y).sosino) Then
			nolbl = 0
			noyokolbl = 1
		ElseIf 0 < yokoban(bk_x, bk_y) Then
			nolbl = 1
			noyokolbl = 0
		End If
		Dim wk_bk_x As Integer
		Dim wk_bk_y As Integer
		Dim k As Integer
		wk_bk_x = no2_ct_bk_x
		wk_bk_y = no2_ct_bk_y
		paracalc()
		za = z
		If no2_ct_flg = 1 Then
			no3_ct_flg = 1
			no3_ct_bk_x = no2_ct_bk_x
			no3_ct_bk_y = no2_ct_bk_y
			no2_ct_flg = 0
		Else
			no3_ct_flg = 0
		End If
		'列数の確定
		For k = bk_x + 1 To no1_r_bk_x
			para_seri_cal()
			If no2_ct_flg = 1 Then
				re_cal_flg = 1
				Exit For
			ElseIf nolbl = 1 And noyokolbl = 1 Then
				Exit For
			End If
			za = z
		Next k

		zd = z
		If zd.real = 0 And zd.image = 0 Then
			paranotflg = 1
		End If
		' Restored because paracalc and para_seri_cal may have recorded a new branch position in
		' no2_ct_bk_x/_y.
		no2_ct_bk_x = wk_bk_x
		no2_ct_bk_y = wk_bk_y
	End Sub

	'素子を１つずらす関数
	Private Sub para_seri_cal()
		' Advances one column and adds that column's impedance zb in series to za, leaving the sum
		' in z. Position and flags are first saved in backup_bk_x/_y, sosi_lbl_buff and
		' yoko_lbl_buff so callers can undo the step; in the last column nothing changes.
		Dim i As Integer
		'場所を一つずらすために横移動する
		backup_bk_x = bk_x
		backup_bk_y = bk_y
		sosi_lbl_buff = nolbl
		yoko_lbl_buff = noyokolbl
		'横移動の繰り返し
		'横座標がmax_bk_xになったら横移動を終了する
		If bk_x = max_bk_x Then
			Exit Sub
		End If

		' With a link above the current row in the right-hand gap, the walk climbs to the top row
		' of that vertical run (the first row i whose own link above is 0) and continues in column
		' bk_x + 1 on that row. Example: from row 3, with links at rows 3 and 2, it reaches row 1.
		If 0 < tateban(bk_x, bk_y) Then
			For i = bk_y - 1 To 0 Step -1
				If tateban(bk_x, i) = 0 Then
					If 0 < sosi(lblcnt(bk_x + 1, i).sosino) Then
						nolbl = 0
						noyokolbl = 1
						bk_y = i
						Exit For
					Else
						nolbl = 1
						If yokoban(bk_x + 1, i) > 0 Then
							noyokolbl = 0
							nolbl = 1
							bk_y = i
							Exit For
						Else
							' Neither an element nor a line is there: both flags at 1 mean a dead
							' end, and bk_y is left unchanged.
							noyokolbl = 1
							nolbl = 1
							Exit For
						End If
					End If
				End If
			Next i
		ElseIf bk_y <= max_bk_y - 1 And tateban(bk_x, bk_y) = 0 Then
			' No link above or below: the walk continues on the same row of the next column.
			If tateban(bk_x, bk_y + 1) = 0 Then
				If sosi(lblcnt(bk_x + 1, bk_y).sosino) > 0 Then
					nolbl = 0
				Else
					nolbl = 1
				End If
				If yokoban(bk_x + 1, bk_y) > 0 Then
					noyokolbl = 0
				Else
					noyokolbl = 1
				End If
			ElseIf 0 < tateban(bk_x, bk_y + 1) Then
				If sosi(lblcnt(bk_x + 1, bk_y).sosino) > 0 Then
					nolbl = 0
					noyokolbl = 1
				End If
				If yokoban(bk_x + 1, bk_y) > 0 Then
					noyokolbl = 0
					nolbl = 1
				End If
				' The same row of the next column is empty, so the walk follows the downward links
				' in this gap to the first row with an element or a line there.
				If sosi(lblcnt(bk_x + 1, bk_y).sosino) = -1 And yokoban(bk_x + 1, bk_y) = 0 Then
					For i = bk_y + 1 To max_bk_y
						If tateban(bk_x, i) <= 0 Then
							Exit For
						Else
							If sosi(lblcnt(bk_x + 1, i).sosino) > 0 Then
								nolbl = 0
								noyokolbl = 1
								bk_y = i
								Exit For
							Else
								nolbl = 1
								If yokoban(bk_x + 1, i) > 0 Then
									noyokolbl = 0
									nolbl = 1
									bk_y = i
									Exit For
								Else
									noyokolbl = 1
								End If
							End If
						End If
					Next i
				End If
			End If
		ElseIf bk_y = max_bk_y And tateban(bk_x, bk_y) = 0 Then
			' On the bottom row there is no row below, so only the same row of the next column is
			' examined.
			If sosi(lblcnt(bk_x + 1, bk_y).sosino) > 0 Then
				nolbl = 0
			Else
				nolbl = 1
			End If
			If yokoban(bk_x + 1, bk_y) > 0 Then
				noyokolbl = 0
			Else
				noyokolbl = 1
			End If
		End If
		bk_x = bk_x + 1
		'素子が無かった時の処理
		paracalc()
		' A line adds 0+0j. A dead end also adds 0 and moves bk_x back, so the caller sees both
		' flags at 1 and an unchanged position.
		If nolbl = 0 Then
			zb = z
		ElseIf nolbl = 1 And noyokolbl = 0 Then
			zb.real = 0
			zb.image = 0
		ElseIf nolbl = 1 And noyokolbl = 1 Then
			zb.real = 0
			zb.image = 0
			bk_x = bk_x - 1
		End If
		' seriimp is called twice with the same arguments, once for each part.
		z.real = impedance.seriimp(za.real, za.image, zb.real, zb.image).real
		z.image = impedance.seriimp(za.real, za.image, zb.real, zb.image).image
	End Sub

	'横線だけ、素子だけの場合のインピーダンス計算をする処理
	Private Sub paracalc()
		' Computes the impedance of the vertical stack in column bk_x from row bk_y down. For a
		' line the stack is only scanned, for branch detection, and z ends as 0+0j. For an
		' element, each further element joined below is folded in with paraimp. With both flags at
		' 1 nothing happens.
		Dim i As Integer
		If noyokolbl = 0 And nolbl = 1 Then
'※※※※※※※※※※　素子をカウントする所　※※※※※※※※※※※
			For i = bk_y To max_bk_y - 1
				' para_ele_det examines row i + 1. bkflg 1 means the stack has ended, and nxtflg 1
				' means an empty joined cell was passed over without ending it.
				para_ele_det(bk_x, i)
				If nxtflg = 0 Then
					'素子のある所にぶつかって素子の列が無くなった時
					If bkflg = 1 Or noyokolbl = 0 Then
						Exit For
					Else
					End If
				End If
				nxtflg = 0
			Next i
'*************************************************
			bkflg = 0
			noyokolbl = 0
			nolbl = 1
			z.real = 0
			z.image = 0
		ElseIf nolbl = 0 And noyokolbl = 1 Then
			' Red marks each element the calculation used; somojikuro turns them black again.
			sosilbl(lblcnt(bk_x, bk_y).sosino).ForeColor = Color.Red
			'ＲＬＣの素子のインピーダンスを求める、求めた値をＲＬＣ品種を１の所に代入して
			'起き、z1.realに代入をする
			Select Case lblcnt(bk_x, bk_y).rlcflg
				' Only the value for this kind is set, and the other two are zeroed before
				' calc_z1.
				Case 0
					rr = r(lblcnt(bk_x, bk_y).rlcno)
					ll = 0
					cc = 0
				Case 1
					ll = l(lblcnt(bk_x, bk_y).rlcno)
					rr = 0
					cc = 0
				Case 2
					cc = c(lblcnt(bk_x, bk_y).rlcno)
					rr = 0
					ll = 0
				Case Else
			End Select
			Call calc_z1()
			z = z1
			For i = bk_y To max_bk_y - 1
				para_ele_det(bk_x, i)
				If nxtflg = 0 Then
					If bkflg = 1 Or noyokolbl = 0 Then
						Exit For
					Else
					End If
					' Folds each newly found element's z1 into z with paraimp. A line found below
					' sets z to 0 and noyokolbl to 0, which ends the loop with z left at 0.
					If nolbl = 0 And noyokolbl = 1 Then
						z2.real = impedance.paraimp(z1.real, z1.image, z.real, z.image).real
						z2.image = impedance.paraimp(z1.real, z1.image, z.real, z.image).image
						z = z2
					End If
				End If
				nxtflg = 0
			Next i
			' bkflg is cleared for the next stack, and the flags are put back to element-cell
			' values because para_ele_det may have changed them.
			bkflg = 0
			nolbl = 0
			noyokolbl = 1
		End If
	End Sub

	''' <summary>
	''' Uses the current f with rr, ll and cc; rlccompimp is called twice with the same arguments,
	''' once for each part.
	''' </summary>
	Private Sub calc_z1()
		z1.real = impedance.rlccompimp(f, rr, ll, cc).real
		z1.image = impedance.rlccompimp(f, rr, ll, cc).image
	End Sub

	'横線＋素子、素子＋素子、素子だけを判断するための処理記述
	Private Sub para_ele_det(ByVal m As Integer, ByVal n As Integer)
		' Examines cell (m, n + 1) for the stack in column m. It needs a link on the left side at
		' row n + 1 (tateban(m - 1, n + 1), or tateban(15, n + 1) for column 0) and one on the
		' right (tateban(m, n + 1)); a missing link sets bkflg to 1 and ends the stack.
		Dim i As Integer
		If m = 0 Then
			If tateban(15, n + 1) = 0 Then
				bkflg = 1
				Exit Sub
			Else
			End If
		ElseIf 0 < m Then
			If tateban(m - 1, n + 1) = 0 Then
				bkflg = 1
				If tateban(m, n + 1) = 0 Then
				Else
				'直列の縦線のカウントアップを一つ飛ばす＊＊＊＊＊
					For i = n + 1 To max_bk_y
						' With no left link but a right link, a pending branch flag is cleared if
						' the right-hand links lead down to a line or an element in this column.
						If i <= max_bk_y - 1 Then
							If no2_ct_flg = 1 And (lblcnt(m, i).sosino = 0 And yokoban(m, i) = 0) And 0 < tateban(m, i) And tateban(m, i + 1) = 0 Then
								Exit For
							End If
						End If
						If no2_ct_flg = 1 And 0 < tateban(m, i) And 0 < sosi(lblcnt(m, i).sosino) Then
							no2_ct_flg = 0
							Exit For
						ElseIf no2_ct_flg = 1 And 0 < tateban(m, i) And 0 < yokoban(m, i) Then
							no2_ct_flg = 0
							Exit For
						Else
						End If
					Next i
				'＊＊並列での縦線で素子の係りを判別
				End If
				Exit Sub
			Else
			End If
		End If
		' Left link but no right link: the cell hangs off the left side only. The loop follows the
		' left links down and records the first cell holding an element or a line as a branch
		' start, in no2_ct_bk_x/_y with no2_ct_flg 1.
		If tateban(m, n + 1) = 0 Then
			bkflg = 1
			For i = n + 1 To max_bk_y
				If m = 0 Then
					If 0 < tateban(15, i) Then
						If 0 < sosi(lblcnt(m, i).sosino) Then
							no2_ct_bk_x = m
							no2_ct_bk_y = i
							no2_ct_flg = 1
							Exit For
						ElseIf 0 < yokoban(m, i) Then
							no2_ct_bk_x = m
							no2_ct_bk_y = i
							no2_ct_flg = 1
							Exit For
						End If
					Else
						Exit For
					End If
				ElseIf 0 < m Then
					If 0 < tateban(m - 1, i) Then
						If 0 < sosi(lblcnt(m, i).sosino) Then
							no2_ct_bk_x = m
							no2_ct_bk_y = i
							no2_ct_flg = 1
							Exit For
						ElseIf 0 < yokoban(m, i) Then
							no2_ct_bk_x = m
							no2_ct_bk_y = i
							no2_ct_flg = 1
							Exit For
						End If
					Else
						Exit For
					End If
				Else
				End If
			Next i
		ElseIf sosi(lblcnt(m, n + 1).sosino) = -1 Then
			' Joined on both sides but holding no element: a line shorts the stack (z becomes 0),
			' while an empty cell only sets nxtflg.
			If 0 < yokoban(m, n + 1) Then
				z.real = 0
				z.image = 0
				noyokolbl = 0
				nolbl = 1
			Else
				nxtflg = 1
			End If
		Else
			' An element joined on both sides: its impedance goes to z1 for paracalc to fold in.
			Select Case lblcnt(m, n + 1).rlcflg
				Case 0
					rr = r(lblcnt(m, n + 1).rlcno)
					ll = 0
					cc = 0
				Case 1
					ll = l(lblcnt(m, n + 1).rlcno)
					rr = 0
					cc = 0
				Case 2
					cc = c(lblcnt(m, n + 1).rlcno)
					rr = 0
					ll = 0
				Case Else
			End Select
			Call calc_z1()
			sosilbl(lblcnt(m, n + 1).sosino).ForeColor = Color.Red
			nolbl = 0
			noyokolbl = 1
		End If
	End Sub

	''' <summary>
	''' Sets every placed element label back to black, undoing the red the calculation paints. Empty
	''' cells are skipped because sosi(0) is -1.
	''' </summary>
	Private Sub somojikuro()
		Dim cell_x, cell_y As Integer
		For cell_x = 0 To max_bk_x
			For cell_y = 0 To max_bk_y
				If 0 < sosi(lblcnt(cell_x, cell_y).sosino) Then
					sosilbl(lblcnt(cell_x, cell_y).sosino).ForeColor = Color.Black
				Else
				End If
			Next cell_y
		Next cell_x
	End Sub

	'周波数の入力値（数値）を選択状態にする＊
	Private Sub freq_inp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles freq_inp.MouseDown
		' Any frequency edit makes the shown result stale, so the result is cleared and the graph
		' button disabled; the whole number is selected so that typing replaces it.
		somojikuro()
		imp_rl_lbl.Text() = ""
		imp_rl_unit.Text = "Ω"
		kyosu_unit.Text = "＋ｊ"
		imp_ig_lbl.Text() = ""
		imp_ig_unit.Text = "Ω"
		abs_imp_lbl.Text() = ""
		abs_imp_unit.Text = "Ω"
		isou_kaku.Text = ""
		freq_char_grf.Enabled = False
		freq_inp.Select(0, freq_inp.Text.Length)
	End Sub

	'周波数の入力値（数値）の最小単位及びフォーカスをインピーダンス計算ボタンへ＊
	Private Sub freq_inp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles freq_inp.KeyDown
		' Enter validates the value, sets decimals and step by magnitude, and moves focus to the
		' calculate button. Example: 250 gives a minimum of 0.1, one decimal and a step of 0.1.
		If e.KeyCode = Keys.Enter Then
			If 1000 <= freq_inp.Value Then
				freq_inp.Minimum() = 0.01
				freq_inp.DecimalPlaces = 2
				freq_inp.Text() = 60
				MsgBox("１０００未満の数値を入力して下さい。", MsgBoxStyle.Critical, titlebar_title)
				imp_rl_lbl.Text() = ""
				imp_rl_unit.Text = "Ω"
				kyosu_unit.Text = "＋ｊ"
				imp_ig_lbl.Text = ""
				imp_ig_unit.Text = "Ω"
				abs_imp_lbl.Text = ""
				abs_imp_unit.Text = "Ω"
				isou_kaku.Text = ""
				freq_inp.Focus()
				freq_inp.Select(0, freq_inp.Text.Length)
			End If
			If 0 <= freq_inp.Value And freq_inp.Value < 10 Then
				freq_inp.Minimum() = 0.001
				freq_inp.DecimalPlaces = 3
				freq_inp.Increment = 0.001
				imp_calc.Focus()
			ElseIf 10 <= freq_inp.Value And freq_inp.Value < 100 Then
				freq_inp.Minimum = 0.01
				freq_inp.DecimalPlaces = 2
				freq_inp.Increment = 0.01
				imp_calc.Focus()
			ElseIf 100 <= freq_inp.Value And freq_inp.Value < 1000 Then
				freq_inp.Minimum = 0.1
				freq_inp.DecimalPlaces = 1
				freq_inp.Increment = 0.1
				imp_calc.Focus()
			Else
			End If
		End If
	End Sub

	'コンボボックスのインデックスを変更した時の処理の記述
	Private Sub freq_unit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As _
System.EventArgs) Handles freq_unit.SelectedIndexChanged
		Dim obj As Object
		obj = freq_unit.SelectedItem
		' With DropDownList style the Text already follows the selection; reassigning it from the
		' matching item keeps it equal to the strings imp_calc_Click tests.
		If obj = freq_unit.Items(0) Then
			freq_unit.Text = "Ｈｚ"
		ElseIf obj = freq_unit.Items(1) Then
			freq_unit.Text = "ＫＨｚ"
		ElseIf obj = freq_unit.Items(2) Then
			freq_unit.Text = "ＭＨｚ"
		ElseIf obj = freq_unit.Items(3) Then
			freq_unit.Text = "ＧＨｚ"
		Else
		End If
		' Decimals and step follow the same magnitude bands as on Enter, so the precision matches
		' the current entry.
		If freq_inp.Value < 10 Then
			freq_inp.Minimum = 0.001
			freq_inp.DecimalPlaces = 3
			freq_inp.Increment = 0.001
		ElseIf 10 <= freq_inp.Value And freq_inp.Value < 100 Then
			freq_inp.Minimum = 0.01
			freq_inp.DecimalPlaces = 2
			freq_inp.Increment = 0.01
		ElseIf 100 <= freq_inp.Value And freq_inp.Value < 1000 Then
			freq_inp.Minimum = 0.1
			freq_inp.DecimalPlaces = 1
			freq_inp.Increment = 0.1
		Else
		End If
		freq_inp.Focus()
		freq_inp.Select(0, freq_inp.Text.Length)
		somojikuro()
		imp_rl_lbl.Text = ""
		imp_rl_unit.Text = "Ω"
		kyosu_unit.Text = "＋ｊ"
		imp_ig_lbl.Text = ""
		imp_ig_unit.Text = "Ω"
		abs_imp_lbl.Text = ""
		abs_imp_unit.Text = "Ω"
		isou_kaku.Text = ""
		freq_char_grf.Enabled = False
	End Sub

	'指定した有効数字に丸める＊
	Private Function sisyagonyu(ByVal x As Double, ByVal n As Integer) As Double
		' Rounds half up to n - 1 decimal places through Int. Example: 3.14159 with n 4 gives
		' Int(3141.59 + 0.5) / 1000 = 3.142.
		sisyagonyu = Int(x * 10 ^ (n - 1) + 0.5) / 10 ^ (n - 1)
	End Function

	'＊
	Private Function yukou_4(ByVal x As Double) As Double
		' Keeps four significant digits for values under 1000: three decimals under 10, two under
		' 100 (12.3456 gives 12.35) and one under 1000. For 1000 or more no branch assigns a
		' value, so the result is 0, which is why callers scale first.
		If x < 10 Then
			yukou_4 = sisyagonyu(x, 4)
			Exit Function
		ElseIf 10 <= x And x < 100 Then
			yukou_4 = sisyagonyu(x, 3)
			Exit Function
		ElseIf 100 <= x And x < 1000 Then
			yukou_4 = sisyagonyu(x, 2)
			Exit Function
		End If
	End Function

	'横軸の値（数値）をクリックした時の処理の記述
	Private Sub freq_inp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles freq_inp.ValueChanged
		' Changing the value makes any shown result stale, so the display is reset the same way as
		' on MouseDown.
		somojikuro()
		imp_rl_lbl.Text() = ""
		imp_rl_unit.Text = "Ω"
		kyosu_unit.Text = "＋ｊ"
		imp_ig_lbl.Text() = ""
		imp_ig_unit.Text = "Ω"
		abs_imp_lbl.Text() = ""
		abs_imp_unit.Text = "Ω"
		isou_kaku.Text = ""
		freq_char_grf.Enabled = False
	End Sub

	'「クリア」ボタンをクリックした時の処理記述
	Private Sub clear_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clear.Click
		circlear()
	End Sub

	''' <summary>
	''' Returns every model array, counter and control to its start state. Labels are disposed only
	''' where their flag is 1, and every slot then gets a fresh Label, so later placement can set
	''' properties on any entry.
	''' </summary>
	Private Sub circlear()
		Dim j As Integer
		Me.Text = titlebar_title
		'素子を消去する
		For j = 0 To 15
			If sosi(j) = 1 Then
				sosilbl(j).Dispose()
			End If
		Next j

		'横線を消去する
		For j = 0 To 15
			If yokoflg(j) = 1 Then
				yokolbl(j).Dispose()
			End If
		Next j

		'縦線を消去する
		For j = 0 To 30
			If tateflg(j) = 1 Then
				tatelbl(j).Dispose()
			End If
		Next j

		'素子ラベル配列の再初期化
		For j = 0 To 15
			sosilbl(j) = New Label
			yokolbl(j) = New Label
		Next j
		For j = 0 To 30
			tatelbl(j) = New Label
		Next j

		' Loaded by relative path, so it depends on the current directory, which FileOpen and
		' FileSaveAs restore after their dialogs.
		Image_tate = Image.FromFile("縦線.bmp")

		'素子定数ＲＬＣをクリア
		For j = 0 To 4 'ＲＬＣは４個までにする
			r(j) = -1
			l(j) = -1
			c(j) = -1
		Next j
		' Value indices and label counters restart, at 0 for r, l and c and at 1 for the label
		' pools.
		r_no = 0
		l_no = 0
		c_no = 0

		'配列に初期値を代入
		For j = 0 To 15
			sosi(j) = -1
			yokoflg(j) = -1
		Next j
		For j = 0 To 30
			tateflg(j) = -1
		Next j
		'素子、横線配列をクリア
		For bk_x = 0 To max_bk_x
			For bk_y = 0 To max_bk_y
				lblcnt(bk_x, bk_y).sosino = 0
				yokoban(bk_x, bk_y) = 0
			Next
		Next
		'縦線配列をクリア
		For bk_x = 0 To 15
			For bk_y = 0 To max_bk_y
				tateban(bk_x, bk_y) = 0
			Next
		Next
		'素子カウント回数
		sosi_count = 1
		'横線ポインターの初期化
		yoko_no = 1
		'縦線カウント数の初期化
		tate_no = 1
		'コントロールの設定値の初期化その１*
		freq_inp.Value = 60
		'コントロールの設定値の初期化その２*
		freq_inp.Minimum = 0.01
		freq_inp.DecimalPlaces = 2
		freq_inp.Increment = 0.01
		freq_unit.Text = "Ｈｚ"
		imp_rl_lbl.Text() = ""
		imp_rl_unit.Text = "Ω"
		kyosu_unit.Text = "＋ｊ"
		imp_ig_lbl.Text() = ""
		imp_ig_unit.Text = "Ω"
		abs_imp_lbl.Text() = ""
		abs_imp_unit.Text = "Ω"
		isou_kaku.Text() = ""
		' Repaints the empty grid after the labels have been removed.
		PictureBox1.Refresh()
		freq_char_grf.Enabled = False
		'素子ファイル保存メニューのdisable
		mnuFileSaveAs.Enabled = False
	End Sub

	'ファイルを開く処理記述
	Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
		FileOpen()
	End Sub

	''' <summary>
	''' Reads a layout written by FileSaveAs, made of sosi, yoko, tate and count records, each a tag
	''' line followed by a fixed number of value lines. The grid is cleared first, each label is
	''' rebuilt as its record is read, and the flag arrays are rebuilt from the grid at the end.
	''' </summary>
	Private Sub FileOpen()
		' The file dialog can change the current directory, so it is restored and the image and
		' help files keep resolving against the starting directory.
		Dim current_dir As String = Directory.GetCurrentDirectory()
		OpenFileDialog1.Filter = fileFilter
		If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
			Dim textline As String
			Dim v1 As Integer
			Dim fx, fy As Integer
			Directory.SetCurrentDirectory(current_dir)
			' Clearing first means the loaded records fill an empty grid and fresh counters.
			circlear()

			Dim srfile As System.IO.StreamReader = Nothing
			Try
				srfile = New IO.StreamReader(OpenFileDialog1.FileName)
				' The title shows only the part of the path after the last directory separator.
				Me.Text = titlebar_title + "－" + OpenFileDialog1.FileName.Substring(OpenFileDialog1.FileName.LastIndexOf(Path.DirectorySeparatorChar) + 1)
				While srfile.Peek() <> -1
					textline = srfile.ReadLine
					' Lines that are not tags are skipped, so reading picks up again at the next
					' tag line.
					Select Case textline
						Case "sosi"
							' A sosi record holds column, row, label slot, kind (0 R, 1 L, 2 C),
							' value index and value in base units. Val reads the leading number
							' and gives 0 for text it cannot parse.
							For v1 = 1 To 6
								textline = srfile.ReadLine
								If v1 = 1 Then
									fx = CType(Val(textline), Integer)
								End If
								If v1 = 2 Then
									fy = CType(Val(textline), Integer)
								End If
								If v1 = 3 Then
									lblcnt(fx, fy).sosino = CType(Val(textline), Integer)
								End If
								If v1 = 4 Then
									lblcnt(fx, fy).rlcflg = CType(Val(textline), Integer)
								End If
								If v1 = 5 Then
									lblcnt(fx, fy).rlcno = CType(Val(textline), Integer)
								End If
								If v1 = 6 Then
									Select Case lblcnt(fx, fy).rlcflg
										Case 0
											' The value goes straight into the array in ohms,
											' henries or farads, the units FileSaveAs wrote.
											r(lblcnt(fx, fy).rlcno) = Val(textline)
										Case 1
											l(lblcnt(fx, fy).rlcno) = Val(textline)
										Case 2
											c(lblcnt(fx, fy).rlcno) = Val(textline)
										Case Else
									End Select
								End If
							Next v1
							' The slot is marked used before its label is built.
							sosi(lblcnt(fx, fy).sosino) = 1
							sosilblgen(fx, fy)
						' A yoko record holds column, row and label number.
						Case "yoko"
							For v1 = 1 To 3
								textline = srfile.ReadLine
								If v1 = 1 Then
									fx = CType(Val(textline), Integer)
								End If
								If v1 = 2 Then
									fy = CType(Val(textline), Integer)
								End If
								If v1 = 3 Then
									yokoban(fx, fy) = CType(Val(textline), Integer)
								End If
							Next v1
							yokogen(fx, fy)
						' A tate record holds column (15 for the left strip), row and line number.
						Case "tate"
							For v1 = 1 To 3
								textline = srfile.ReadLine
								If v1 = 1 Then
									fx = CType(Val(textline), Integer)
								End If
								If v1 = 2 Then
									fy = CType(Val(textline), Integer)
								End If
								If v1 = 3 Then
									tateban(fx, fy) = CType(Val(textline), Integer)
								End If
							Next v1
							tategen(fx, fy)
						' Restores the six counters so new placements continue after the loaded
						' numbers.
						Case "count"
							For v1 = 1 To 6
								textline = srfile.ReadLine
								If v1 = 1 Then
									sosi_count = CType(Val(textline), Integer)
								End If
								If v1 = 2 Then
									r_no = CType(Val(textline), Integer)
								End If
								If v1 = 3 Then
									l_no = CType(Val(textline), Integer)
								End If
								If v1 = 4 Then
									c_no = CType(Val(textline), Integer)
								End If
								If v1 = 5 Then
									yoko_no = CType(Val(textline), Integer)
								End If
								If v1 = 6 Then
									tate_no = CType(Val(textline), Integer)
								End If
							Next v1
						Case Else
					End Select
				End While
				' Rebuilds the use flags from the grid, so placement and circlear treat the loaded
				' labels as taken.
				For fy = 0 To max_bk_y
					For fx = 0 To max_bk_x
						If 0 < lblcnt(fx, fy).sosino Then
							sosi(lblcnt(fx, fy).sosino) = 1
						End If
						If Not yokoban(fx, fy) = 0 Then
							yokoflg(yokoban(fx, fy)) = 1
						End If
						If Not tateban(fx, fy) = 0 Then
							tateflg(tateban(fx, fy)) = 1
						End If
					Next
				Next
				' Column 15 lies outside the 0-to-14 loop above, so left-strip links are flagged
				' separately.
				For fy = 0 To max_bk_y
					If Not tateban(15, fy) = 0 Then
						tateflg(tateban(15, fy)) = 1
					End If
				Next
			Catch ex As Exception
				MessageBox.Show(ex.Message)
			Finally
				If srfile IsNot Nothing Then
					srfile.Close()
				End If
			End Try
		End If
		' Restored again, since the dialog could have changed it.
		Directory.SetCurrentDirectory(current_dir)
	End Sub

	'素子のＶＢリソース化のようなもの
	Private Sub sosilblgen(ByVal u As Integer, ByVal v As Integer)
		' Rebuilds an element label for cell (u, v) from the stored base value, choosing the unit
		' by magnitude. Str puts a space before non-negative numbers, so r 0.5 reads " 500ｍΩ",
		' while the ＫΩ to ＧΩ texts go back through CDbl without one: 4700 reads "4.7ＫΩ".
		lbl_left = mlux + (lbl_w + sukima_x) * u
		lbl_top = mluy + (lbl_h + sukima_y) * v
		'素子の文字定数設定
		Dim c_txt As String
		Dim rut_txt As String
		Dim r_txt As String
		Dim lut_txt As String
		Dim l_txt As String
		Dim cut_txt As String
		Select Case lblcnt(u, v).rlcflg
			Case 0
				If r(lblcnt(u, v).rlcno) < 1 Then
					rut_txt = "ｍΩ"
					r_txt = Str(r(lblcnt(u, v).rlcno) * 1000)
				ElseIf 1 <= r(lblcnt(u, v).rlcno) And r(lblcnt(u, v).rlcno) < 1000 Then
					rut_txt = "Ω"
					r_txt = Str(r(lblcnt(u, v).rlcno))
				ElseIf 1000 <= r(lblcnt(u, v).rlcno) And r(lblcnt(u, v).rlcno) < 1000000 Then
					rut_txt = "ＫΩ"
					r_txt = CDbl(Str(r(lblcnt(u, v).rlcno))) / 1000
				ElseIf 1000000 <= r(lblcnt(u, v).rlcno) And r(lblcnt(u, v).rlcno) < 1000000000 Then
					rut_txt = "ＭΩ"
					r_txt = CDbl(Str(r(lblcnt(u, v).rlcno))) / 1000000
				ElseIf 1000000000 <= r(lblcnt(u, v).rlcno) And r(lblcnt(u, v).rlcno) < 1000000000000 Then
					rut_txt = "ＧΩ"
					r_txt = CDbl(Str(r(lblcnt(u, v).rlcno))) / 1000000000
				End If
			Case 1
				' Inductance units: below 1e-6 uses ｎＨ, below 1e-3 μＨ, below 1 ｍＨ, otherwise Ｈ;
				' for example 0.0005 falls in the μＨ band.
				If l(lblcnt(u, v).rlcno) < 0.000001 Then
					lut_txt = "ｎＨ"
					l_txt = Str(l(lblcnt(u, v).rlcno) * 1000000000)
				ElseIf 0.000001 <= l(lblcnt(u, v).rlcno) And l(lblcnt(u, v).rlcno) < 0.001 Then
					lut_txt = "μＨ"
					l_txt = Str(l(lblcnt(u, v).rlcno) * 1000000)
				ElseIf 0.001 <= l(lblcnt(u, v).rlcno) And l(lblcnt(u, v).rlcno) < 1 Then
					lut_txt = "ｍＨ"
					l_txt = Str(l(lblcnt(u, v).rlcno) * 1000)
				ElseIf 1 <= l(lblcnt(u, v).rlcno) Then
					lut_txt = "Ｈ"
					l_txt = Str(l(lblcnt(u, v).rlcno))
				End If
			Case 2
				' Capacitance units: below 1e-9 uses ＰＦ, below 1e-6 ｎＦ, below 1 μＦ, otherwise Ｆ.
				If c(lblcnt(u, v).rlcno) < 0.000000001 Then
					cut_txt = "ＰＦ"
					c_txt = Str(c(lblcnt(u, v).rlcno) * 1000000000000)
				ElseIf 0.000000001 <= c(lblcnt(u, v).rlcno) And c(lblcnt(u, v).rlcno) < 0.000001 Then
					cut_txt = "ｎＦ"
					c_txt = Str(c(lblcnt(u, v).rlcno) * 1000000000)
				ElseIf 0.000001 <= c(lblcnt(u, v).rlcno) And c(lblcnt(u, v).rlcno) < 1 Then
					cut_txt = "μＦ"
					c_txt = Str(c(lblcnt(u, v).rlcno) * 1000000)
				ElseIf 1 <= c(lblcnt(u, v).rlcno) Then
					cut_txt = "Ｆ"
					c_txt = Str(c(lblcnt(u, v).rlcno))
				End If
			Case Else
		End Select
		Select Case lblcnt(u, v).rlcflg
			Case 0
				With sosilbl(lblcnt(u, v).sosino)
					.Text = r_txt + rut_txt
					.Font = New Font("Arial", 8.25)
					.TextAlign = ContentAlignment.TopCenter
					' Each kind's picture is loaded by relative file name, so it depends on the
					' current directory.
					.Image = Image.FromFile("抵抗.bmp")
					.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
				End With
			Case 1
				With sosilbl(lblcnt(u, v).sosino)
					.Text = l_txt + lut_txt
					.Font = New Font("Arial", 8.25)
					.TextAlign = ContentAlignment.TopCenter
					.Image = Image.FromFile("コイル.bmp")
					.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
				End With
			Case 2
				With sosilbl(lblcnt(u, v).sosino)
					.Text = c_txt + cut_txt
					.Font = New Font("Arial", 8.25)
					.TextAlign = ContentAlignment.TopCenter
					.Image = Image.FromFile("コンデンサ.bmp")
					.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
				End With
		End Select

		' Registers the label with the same double-click handler that placement uses, so loaded
		' elements can be deleted too.
		PictureBox1.Controls.Add(sosilbl(lblcnt(u, v).sosino))
		AddHandler sosilbl(lblcnt(u, v).sosino).DoubleClick, AddressOf sosilbl_Doubleclick
	End Sub

	'横線のＶＢリソース化のようなもの
	Private Sub yokogen(ByVal u As Integer, ByVal v As Integer)
		' Places the horizontal line at the cell's pixel position, using the number stored in
		' yokoban as the label index.
		lbl_left = mlux + (lbl_w + sukima_x) * u
		lbl_top = mluy + (lbl_h + sukima_y) * v
		With yokolbl(yokoban(u, v))
			.Image = Image.FromFile("横線.bmp")
			.SetBounds(lbl_left, lbl_top, lbl_w, lbl_h)
		End With
		PictureBox1.Controls.Add(yokolbl(yokoban(u, v)))
		AddHandler yokolbl(yokoban(u, v)).DoubleClick, AddressOf yokolbl_Doubleclick
	End Sub

	'縦線のＶＢリソース化のようなもの
	Private Sub tategen(ByVal u As Integer, ByVal v As Integer)
		' Places a vertical line as on screen: column 15 uses the left strip at x 76, other
		' columns the gap right of the cell, and Top is lbl_top - 13, as in
		' PictureBox1_DoubleClick.
		If u < 15 Then
			lbl_left = mlux + (lbl_w + sukima_x) * u
		ElseIf u = 15 Then
			lbl_left = mlux - sukima_x
		End If
		lbl_top = mluy + (lbl_h + sukima_y) * v
		With tatelbl(tateban(u, v))
			.Image = Image.FromFile("縦線.bmp")
			If u < 15 Then
				.SetBounds(lbl_left + lbl_w, lbl_top - (lbl_h + sukima_y - 27), sukima_x, lbl_h + sukima_y)
			ElseIf u = 15 Then
				.SetBounds(lbl_left, lbl_top - (lbl_h + sukima_y - 27), sukima_x, lbl_h + sukima_y)
			End If
		End With
		PictureBox1.Controls.Add(tatelbl(tateban(u, v)))
		AddHandler tatelbl(tateban(u, v)).DoubleClick, AddressOf tatelbl_Doubleclick
	End Sub

	'ファイルに名前を付けて保存する処理の記述
	Private Sub mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click
		FileSaveAs()
	End Sub

	''' <summary>
	''' Saves only the cells inside the last drag rectangle, from the cell under its start
	''' corner to the cell under its end corner (a corner outside the grid stands for its edge),
	''' plus left-strip lines in those rows. A start corner in the left strip (lu_bk_x = 15)
	''' writes no grid cells, only those lines. The "count" record comes last.
	''' </summary>
	Private Sub FileSaveAs()
		Dim srfile As System.IO.StreamWriter
		Dim opnflg As Boolean
		opnflg = False
		Dim current_dir As String = Directory.GetCurrentDirectory()
		Dim k1, k2 As Integer
		' Example: a drag from (100, 120) to (400, 300) gives lu_bk_x 20 \ 76 = 0 and lu_bk_y 20 \
		' 40 = 0, with rd_bk_x 320 \ 76 = 4 and rd_bk_y 200 \ 40 = 5.
		If mlux - sukima_x <= cir_lft_x And cir_lft_x <= mlux Then
			lu_bk_x = max_bk_x + 1
		Else
			lu_bk_x = Max(0, (cir_lft_x - mlux) \ (lbl_w + sukima_x))
		End If
		lu_bk_y = Max(0, (cir_lft_y - mluy) \ (lbl_h + sukima_y))
		' A start corner right of the grid or below the bottom wire level selects nothing, so
		' saving is refused.
		If mlux + (lbl_w + sukima_x) * (max_bk_x + 1) < cir_lft_x Or mluy + 27 + (lbl_h + sukima_y) * max_bk_y < cir_lft_y Then
			MsgBox("素子の選択範囲を変更して下さい。", MsgBoxStyle.Exclamation, titlebar_title)
			Exit Sub
		End If
		rd_bk_x = Min(max_bk_x, (cir_rgt_x - mlux) \ (lbl_w + sukima_x))
		rd_bk_y = Min(max_bk_y, (cir_rgt_y - mluy) \ (lbl_h + sukima_y))

		' First save of a never-saved layout: a time-stamped name starting with a literal m is
		' proposed, and opnflg records that it must be withdrawn if the dialog is cancelled.
		If currentFileName = newFileName Then
			' The curent file has never been saved.
			opnflg = True
			' Create a unique file name by using the current date and time.
			currentFileName = DateTime.Now.ToString("\myyMMdd-HHmmss") & ".txt"
		End If

		SaveFileDialog1.FileName = currentFileName

		' Don't warn if the file already exists.
		SaveFileDialog1.OverwritePrompt = False

		SaveFileDialog1.Filter = fileFilter

		If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
			Dim k As Windows.Forms.DialogResult
			' The dialog's own overwrite prompt is off, so the question is asked here; answering
			' No leaves both the file and currentFileName unchanged.
			If System.IO.File.Exists(SaveFileDialog1.FileName) Then
				k = MessageBox.Show("同じ名前のファイルがあります。上書きしますか？", "ファイルの新規作成", MessageBoxButtons.YesNo)
				If k <> Windows.Forms.DialogResult.Yes Then
					Directory.SetCurrentDirectory(current_dir)
					Exit Sub
				End If
			End If
			currentFileName = SaveFileDialog1.FileName
			Me.Text = titlebar_title + "－" + SaveFileDialog1.FileName.Substring(SaveFileDialog1.FileName.LastIndexOf(Path.DirectorySeparatorChar) + 1)
			Try
				srfile = New IO.StreamWriter(SaveFileDialog1.FileName)
				' The grid loop writes the right-gap links of columns 0 to 14 only; the left
				' strip, column 15, is written by the next loop.
				If lu_bk_x < max_bk_x + 1 Then
					For k2 = lu_bk_y To rd_bk_y
						For k1 = lu_bk_x To rd_bk_x
							If Not lblcnt(k1, k2).sosino = 0 Then
								srfile.WriteLine("sosi")
								srfile.WriteLine(k1)
								srfile.WriteLine(k2)
								srfile.WriteLine(lblcnt(k1, k2).sosino)
								srfile.WriteLine(lblcnt(k1, k2).rlcflg)
								srfile.WriteLine(lblcnt(k1, k2).rlcno)
								Select Case lblcnt(k1, k2).rlcflg
									Case 0
										srfile.WriteLine(r(lblcnt(k1, k2).rlcno))
									Case 1
										srfile.WriteLine(l(lblcnt(k1, k2).rlcno))
									Case 2
										srfile.WriteLine(c(lblcnt(k1, k2).rlcno))
									Case Else
								End Select
							End If
							If Not yokoban(k1, k2) = 0 Then
								srfile.WriteLine("yoko")
								srfile.WriteLine(k1)
								srfile.WriteLine(k2)
								srfile.WriteLine(yokoban(k1, k2))
							End If
							If Not tateban(k1, k2) = 0 Then
								srfile.WriteLine("tate")
								srfile.WriteLine(k1)
								srfile.WriteLine(k2)
								srfile.WriteLine(tateban(k1, k2))
							End If
						Next
					Next
				End If
				For k2 = lu_bk_y To rd_bk_y
					If Not tateban(15, k2) = 0 Then
						srfile.WriteLine("tate")
						srfile.WriteLine(15)
						srfile.WriteLine(k2)
						srfile.WriteLine(tateban(15, k2))
					End If
				Next
				' The counters are written as they are, not recomputed from the selection, so
				' loading a partial save continues numbering after the whole layout's counts.
				srfile.WriteLine("count")
				srfile.WriteLine(sosi_count)
				srfile.WriteLine(r_no)
				srfile.WriteLine(l_no)
				srfile.WriteLine(c_no)
				srfile.WriteLine(yoko_no)
				srfile.WriteLine(tate_no)
			Catch ex As Exception
				MessageBox.Show(ex.Message)
			Finally
				If srfile IsNot Nothing Then
					srfile.Close()
				End If
			End Try
		Else
			' The proposed name is withdrawn, so the layout still counts as never saved.
			If opnflg = True Then
				currentFileName = newFileName
			End If
		End If
		Directory.SetCurrentDirectory(current_dir)
	End Sub

	'クリップボードにコピー「ＥＤＩＴ」メニューの「クリップボードにコピー(&C)」メニューのClickイベントによる動作の記述
	Private Sub mnuEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCopy.Click
		' Captures the foreground window into the clipboard through CaptureActiveWindow.
		CaptureActiveWindow()
	End Sub

	'クリップボードにスクリーンショットを貼る処理
	Public Shared Function CaptureScreen() As Bitmap

		' Get a DC for the entire screen

		Dim hdc As IntPtr = GetDC(IntPtr.Zero)

		' Create our new image

		Dim result As New Bitmap( _
		 Screen.PrimaryScreen.Bounds.Width, _
		 Screen.PrimaryScreen.Bounds.Height)

		' Get a Graphics for the image

		Dim g As Graphics = Graphics.FromImage(result)

		' Get the HDC for the image

		Dim bmpDC As IntPtr = g.GetHdc()

		' Transfer the screen to the bitmap

		BitBlt(bmpDC, 0, 0, result.Width, result.Height, hdc, 0, 0, Form1.SRCCOPY)

		' The bitmap goes on the clipboard and is also returned; the bitmap's DC is released with
		' ReleaseHdc and the screen's with ReleaseDC.
		Clipboard.SetDataObject(result)

		g.ReleaseHdc(bmpDC)

		g.Dispose()

		ReleaseDC(IntPtr.Zero, hdc)

		' Return the image to the user

		Return result

	End Function

	'クリップボードにスクリーンショットを貼る処理
	Public Shared Function CaptureActiveWindow() As Bitmap

		' Get the window that is in the foreground

		Dim hwnd As IntPtr = GetForegroundWindow()

		' Get a DC for that window

		Dim hdc As IntPtr = GetWindowDC(hwnd)

		' Get it's size

		Dim rc As New RECT

		' GetWindowRect gives the outer window rectangle in screen coordinates, frame included,
		' and GetWindowDC also covers the frame, so the bitmap holds the whole window.
		GetWindowRect(hwnd, rc)

		' Create a new bitmap of the right size

		Dim result As New Bitmap(rc.right - rc.left, rc.bottom - rc.top)

		' Get a graphics object from the bitmap

		Dim g As Graphics = Graphics.FromImage(result)

		' Get the HDC for the image

		Dim bmpDC As IntPtr = g.GetHdc()

		' Blit the window onto the bitmap

		BitBlt(bmpDC, 0, 0, result.Width, result.Height, hdc, 0, 0, Form1.SRCCOPY)

		Clipboard.SetDataObject(result)

		g.ReleaseHdc(bmpDC)

		g.Dispose()

		ReleaseDC(hwnd, hdc)

		Return result

	End Function

	'ヘルプのインデックスメニュークリック時の処理内容の記述
	Private Sub mnuHelpIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpIndex.Click
		' The help file is found by relative name; a failure to open it shows a not-found message
		' instead of an exception.
		Try
			Help.ShowHelp(Me, "ImpFreqHelp.htm")
		Catch ex As Exception
			MessageBox.Show("ヘルプファイルが見つかりません")
		End Try
	End Sub

	'アプリケーション情報メニュークリック時の処理内容の記述
	Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
		HelpAbout()
	End Sub

	Private Sub HelpAbout()
		' The About form is shown modally with this form as owner.
		Dim frmAdd As New About()
		frmAdd.Owner = Me
		frmAdd.ShowDialog()
	End Sub

	'「終了」ボタンクリック時の処理記述
	Private Sub owari_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles owari.Click
		Me.Close()
	End Sub

	'ヘルプの終了メニュークリック時の処理記述
	Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
		Me.Close()
	End Sub


	'***********************************************************************
	'変数等の定義記述
	'***********************************************************************
	'＊ＶＢ２０１０ではＧＤＩがなくなったので、この関数を利用

	' Reference to the User32 "GetDC" function ...

	Private Declare Function GetDC Lib "user32.dll" (ByVal hwnd As IntPtr) As IntPtr

	' Reference to the GDI32 "BitBlt" function ...

	Private Declare Function BitBlt Lib "gdi32.dll" ( _
	 ByVal hDestDC As IntPtr, _
	 ByVal x As Integer, _
	 ByVal y As Integer, _
	 ByVal nWidth As Integer, _
	 ByVal nHeight As Integer, _
	 ByVal hSrcDC As IntPtr, _
	 ByVal xSrc As Integer, _
	 ByVal ySrc As Integer, _
	 ByVal dwRop As Integer _
	 ) As Integer

	' Reference to the User32 "ReleaseDC" function ...

	Private Declare Function ReleaseDC Lib "user32.dll" _
	 (ByVal hwnd As IntPtr, _
	 ByVal hdc As IntPtr _
	 ) As IntPtr

	' Reference to the User32 "GetWindowDC" function ...

	Private Declare Function GetWindowDC Lib "user32.dll" _
	 (ByVal hwnd As IntPtr _
	 ) As IntPtr

	' Reference to the User32 "GetForegroundWindow" function ...

	Private Declare Function GetForegroundWindow Lib "user32.dll" () As IntPtr

	' Reference to the User32 "GetWindowRect" function ...

	Private Declare Function GetWindowRect Lib "user32.dll" _
	 (ByVal hwnd As IntPtr, ByRef lpRect As RECT) As Integer

	''' <summary>
	''' SRCCOPY is the GDI raster operation that copies the source rectangle directly onto the
	''' destination.
	''' </summary>
	Private Const SRCCOPY As Integer = &HCC0020

	''' <summary>
	''' The field order left, top, right, bottom matches the Win32 RECT that GetWindowRect fills by
	''' reference.
	''' </summary>
	Private Structure RECT

		Dim left, top, right, bottom As Integer

	End Structure

	''' <summary>
	''' Complex value used for every impedance: real and imaginary parts, in ohms as displayed.
	''' </summary>
	Public Structure FUKUSOSU
		Dim real As Double
		Dim image As Double
	End Structure

	''' <summary>
	''' Holds the Graphics of the latest PictureBox1 paint.
	''' </summary>
	Public grfGraphics As Graphics
	'＊縦列要素抵抗の抵抗値
	Public f As Double = 60
	''' <summary>
	''' rr, ll and cc hold the one element being evaluated, in ohms, henries and farads, with the
	''' other two zeroed; calc_z1 passes them with f to rlccompimp.
	''' </summary>
	Private rr As Double
	'＊コイルのリアクタンス ｘｌ＝2πf・L(コイルのリアクタンス)
	Private ll As Double
	'＊コンデンサーのリアクタンス ｘc = 1/2πf・C(コンデンサーのリアクタンス) 
	Private cc As Double
	''' <summary>
	''' Element values by index in base units, with -1 for a free entry; five entries each, further
	''' limited by sosi_No_Max.
	''' </summary>
	Private r(4) As Double 'ＲＬＣは４個までにする
	Private l(4) As Double
	Private c(4) As Double
	''' <summary>
	''' Label-slot state: 1 in use, -1 free; it is indexed by lblcnt(...).sosino.
	''' </summary>
	Private sosi(15) As Integer
	''' <summary>
	''' Public results set by the Friend routines; imp_calc_Click uses local variables of the same
	''' names instead.
	''' </summary>
	Public abs_imp As Double
	Public isou As Double
	''' <summary>
	''' Shared complex work values: z is the latest step's result, z1 one element, z2 a parallel
	''' fold, za the running series total, zb the part being added, zc and zd the two sides of a
	''' branch group, and ze and zf the same during recalc.
	''' </summary>
	Private z, z1, z2, za, zb, zc, zd, ze, zf As FUKUSOSU
	''' <summary>
	''' Next fresh value index for each kind; reaching sosi_No_Max + 1 switches placement to reusing
	''' freed entries.
	''' </summary>
	Private r_no As Integer = 0
	Private l_no As Integer = 0
	Private c_no As Integer = 0
	''' <summary>
	''' Next fresh label slot; it starts at 1 so that slot 0 means an empty cell.
	''' </summary>
	Private sosi_count As Integer = 1
	''' <summary>
	''' Slot number chosen for reuse during placement, or freed by a deletion.
	''' </summary>
	Private dellblno As Integer
	''' <summary>
	''' Current cell of the grid walk and of placement; the calculation routines share it, so probes
	''' are undone through backup_bk_x/_y and ct_bk_x/_y.
	''' </summary>
	Private bk_x As Integer
	Private bk_y As Integer
	''' <summary>
	''' Last column and row index, giving a 15-by-15 grid.
	''' </summary>
	Private max_bk_x As Integer = 14
	Private max_bk_y As Integer = 14
	'素子の配置替えの時に配列番号eの素子の常数を入れる
	Structure LBLCONTENT
		''' <summary>
		''' sosino is the label slot (0 for empty), rlcflg the kind (0 R, 1 L, 2 C) and rlcno the
		''' index into r, l or c.
		''' </summary>
		Dim sosino As Integer
		Dim rlcflg As Integer
		Dim rlcno As Integer
	End Structure
	''' <summary>
	''' One record per grid cell, indexed by column and then row.
	''' </summary>
	Private lblcnt(14, 14) As LBLCONTENT
	''' <summary>
	''' Cell size in pixels; together with the gaps, this gives a column pitch of 76 and a row pitch
	''' of 40.
	''' </summary>
	Private lbl_w As Integer = 72
	Private lbl_h As Integer = 32
	''' <summary>
	''' Pixel origin of cell (0, 0) inside PictureBox1.
	''' </summary>
	Private mlux As Integer = 80 '素子を置く所の左上Ｘ座標
	Private mluy As Integer = 100 '素子を置く所の左上Ｙ座標
	''' <summary>
	''' The 4-pixel column gaps hold vertical lines; the 8-pixel row gaps let those lines reach the
	''' next row's wire level.
	''' </summary>
	Private sukima_x As Integer = 4
	Private sukima_y As Integer = 8
	''' <summary>
	''' Pixel position of the cell being placed or rebuilt.
	''' </summary>
	Private lbl_left As Integer
	Private lbl_top As Integer
	Private msx As Integer 'マウスの座標ｘ
	Private msy As Integer 'マウスの座標ｙ
	''' <summary>
	''' sosilbl and yokolbl have 16 entries and tatelbl 31, matching the flag arrays; entry 0 is
	''' never handed out by placement.
	''' </summary>
	Private sosilbl(15) As Label
	Private tatelbl(30) As Label
	Private yokolbl(15) As Label
	''' <summary>
	''' Next fresh vertical line number, 1 to 30; 31 switches to reusing freed numbers.
	''' </summary>
	Private tate_no As Integer = 1
	''' <summary>
	''' Vertical links by gap column and row: columns 0 to 14 are the gaps right of each cell, and
	''' 15 is the strip left of column 0. A nonzero entry at row y joins rows y - 1 and y.
	''' </summary>
	Private tateban(15, 14) As Integer
	Private tateflg(30) As Integer 'クリア関数と読みだし関数がある
	''' <summary>
	''' Next fresh horizontal line number, 1 to 15; 16 switches to reusing freed numbers.
	''' </summary>
	Private yoko_no As Integer = 1
	''' <summary>
	''' Horizontal line number in each cell, or 0 for none.
	''' </summary>
	Private yokoban(14, 14) As Integer 'クリア関数と読みだし関数がある
	Private yokoflg(15) As Integer
	Private Image_tate As Image '読みだし関数がある
	''' <summary>
	''' Set to 1 by para_ele_det when a column stack ends; paracalc clears it after each stack.
	''' </summary>
	Private bkflg As Integer = 0
	Private nxtflg As Integer = 0 '素子のない所を使った時１にして次のカウントあげをしない
	''' <summary>
	''' Type of the current cell: nolbl 0 means an element, noyokolbl 0 a horizontal line, and both
	''' at 1 nothing reachable.
	''' </summary>
	Private nolbl As Integer = 0
	Private noyokolbl As Integer = 1
	Private ct_bk_x As Integer
	Private ct_bk_y As Integer
	''' <summary>
	''' The flags saved by para_seri_cal before a step, so callers can undo it.
	''' </summary>
	Private sosi_lbl_buff As Integer = 1
	Private yoko_lbl_buff As Integer = 1
	''' <summary>
	''' Position saved by para_seri_cal before a step.
	''' </summary>
	Private backup_bk_x As Integer
	Private backup_bk_y As Integer
	''' <summary>
	''' End cell of the current series run.
	''' </summary>
	Private no1_r_bk_x As Integer
	Private no1_r_bk_y As Integer
	''' <summary>
	''' Column limit for reseri_unit_seri_cal and reunit_seri_cal.
	''' </summary>
	Private no10_r_bk_x As Integer
	Private no10_r_bk_y As Integer
	''' <summary>
	''' 1 when a branch start has been found and recorded in no2_ct_bk_x/_y.
	''' </summary>
	Private no2_ct_flg As Integer = 0
	Private no2_ct_bk_x As Integer
	Private no2_ct_bk_y As Integer
	''' <summary>
	''' 1 when the current branch is joined to the run by right-hand links.
	''' </summary>
	Private no1_no2_paraflg As Integer = 0
	''' <summary>
	''' 1 when one side of a branch group totals 0+0j, which forces a zero result.
	''' </summary>
	Private paranotflg As Integer = 0
	''' <summary>
	''' The next branch in a chain, found while computing the current one.
	''' </summary>
	Private no3_ct_flg As Integer = 0
	Private no3_ct_bk_x As Integer
	Private no3_ct_bk_y As Integer
	''' <summary>
	''' Remembers whether the start column raised a branch before the probe step.
	''' </summary>
	Private no4_ct_flg As Integer
	Private no4_ct_bk_x As Integer
	Private no4_ct_bk_y As Integer
	''' <summary>
	''' 1 when a branch group has to be recomputed by recalc.
	''' </summary>
	Private re_cal_flg As Integer = 0
	''' <summary>
	''' Position of the last branch in the current group.
	''' </summary>
	Private back_no2_x As Integer
	Private back_no2_y As Integer
	''' <summary>
	''' Declared without a type, so they are Object; they hold the group's start cell for recalc.
	''' </summary>
	Private back_no1_no2_ct_bk_x
	Private back_no1_no2_ct_bk_y
	''' <summary>
	''' Pen for the selection rubber band.
	''' </summary>
	Private penColor As New Pen(Color.LimeGreen, 1)
	''' <summary>
	''' 1 while a selection drag is in progress.
	''' </summary>
	Private msdwnflg As Integer = 0
	''' <summary>
	''' Start and end corners of the last drag, in pixels; FileSaveAs turns them into cell ranges.
	''' </summary>
	Private cir_lft_x As Integer
	Private cir_lft_y As Integer
	Private cir_rgt_x As Integer
	Private cir_rgt_y As Integer
	''' <summary>
	''' Filter for both file dialogs.
	''' </summary>
	Private fileFilter As String = "テキスト文書(*.txt)|*.txt|すべてのファイル|*.*"

	''' <summary>
	''' Path of the last save, or newFileName if the layout has never been saved.
	''' </summary>
	Private currentFileName As String
	''' <summary>
	''' Value that FileSaveAs compares currentFileName against to detect a never-saved layout.
	''' </summary>
	Private newFileName As String = "新規文書"

	''' <summary>
	''' Cell range of the selection to save, from the upper-left to the lower-right corner.
	''' </summary>
	Private lu_bk_x As Integer
	Private lu_bk_y As Integer
	Private rd_bk_x As Integer
	Private rd_bk_y As Integer

	Dim fnt As New Font("ＭＳ Ｐゴシック", "8")
	''' <summary>
	''' Set in Form1_Load and used as the window caption base and as the title of every message box.
	''' </summary>
	Dim titlebar_title As String

End Class
