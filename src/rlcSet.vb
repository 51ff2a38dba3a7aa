''' <summary>
''' Dialog for choosing one circuit element (resistor, coil, capacitor or a plain horizontal line)
''' and entering its value and unit. Load hides the value inputs and disables OK. Clicking an
''' element shows its text box and unit list and hides the other choices. Each TextChanged handler
''' parses the text into r, l or c and points sel_Image at the matching bitmap. The unit lists only
''' record the chosen unit string, and values are never scaled. OK is enabled by pressing Enter on a
''' non-empty value, or at once for the line.
''' </summary>
Public Class rlcSet

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each value is kept exactly as typed, in the unit named by its companion string. The string
    ''' defaults match the default combo items set in Load.
    ''' </summary>
    Public r As Double, rut_txt As String = "Ω"
    Public l As Double, lut_txt As String = "ｍＨ"
    Public c As Double, cut_txt As String = "μＦ"
    Public Image_r, Image_l, Image_c, Image_yoko As Image
    ''' <summary>
    ''' Stays Nothing until a valid number is parsed or the line is clicked; whichever of those
    ''' events happens last decides it.
    ''' </summary>
    Public sel_Image As Image

    Private Sub rlcSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Resistor.Visible = True : resistance.Visible = False : r_unit.Visible = False
        Coil.Visible = True : inductance.Visible = False : l_unit.Visible = False
        Condenser.Visible = True : capacity.Visible = False : c_unit.Visible = False
        yokosen.Visible = True
        btnOK.Enabled = False
        ' Mono keeps the last opening's DialogResult, so a Close() below would return OK again.
        DialogResult = DialogResult.None
        ' Clearing the boxes raises TextChanged with empty text, which fails IsNumeric, so OK
        ' stays disabled.
        resistance.Text = "" : inductance.Text = "" : capacity.Text = ""
        ' Bitmaps are read by relative path, so they must sit in the process's current directory;
        ' FromFile throws if a file is absent.
        Image_r = Image.FromFile("抵抗.bmp")
        Image_l = Image.FromFile("コイル.bmp")
        Image_c = Image.FromFile("コンデンサ.bmp")
        Image_yoko = Image.FromFile("横線.bmp")
        With r_unit
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Clear()
            .Items.Add("ｍΩ")
            .Items.Add("Ω")
            .Items.Add("ＫΩ")
            .Items.Add("ＭΩ")
            .Items.Add("ＧΩ")
            ' On a DropDownList, assigning Text selects the matching item, which raises
            ' SelectedIndexChanged and sets rut_txt to the same default.
            .Text = "Ω"
        End With
        With l_unit
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Clear()
            .Items.Add("ｎＨ")
            .Items.Add("μＨ")
            .Items.Add("ｍＨ")
            .Items.Add("Ｈ")
            .Text = "ｍＨ"
        End With
        With c_unit
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Clear()
            .Items.Add("ＰＦ")
            .Items.Add("ｎＦ")
            .Items.Add("μＦ")
            .Items.Add("Ｆ")
            .Text = "μＦ"
        End With
    End Sub

    Private Sub Resistor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Resistor.Click
        ' Selecting all the existing text lets a new entry replace it. Hiding the other elements
        ' limits the dialog to a single choice.
        resistance.Visible = True : r_unit.Visible = True : resistance.Focus()
        resistance.SelectionStart = 0
        resistance.SelectionLength = resistance.Text.Length
        Coil.Visible = False : Condenser.Visible = False : yokosen.Visible = False
    End Sub
    Private Sub resistance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles resistance.TextChanged
        ' Any non-numeric text wipes the whole box, not just the bad character: typing "12x"
        ' leaves it empty. Setting Text to "" re-enters this handler once; "" is again
        ' non-numeric, so it stops there.
        If Not IsNumeric(resistance.Text) Then
            resistance.Text = "" : btnOK.Enabled = False
        Else
            r = CDbl(resistance.Text)
            sel_Image = Image_r
        End If
    End Sub
    Private Sub resistance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles resistance.KeyDown
        ' OK becomes usable only through Enter. A later valid edit leaves it enabled, while an
        ' invalid one disables it again.
        If e.KeyCode = Keys.Enter And resistance.Text <> "" Then
            btnOK.Enabled = True : btnOK.Focus()
        End If
    End Sub
    Private Sub r_unit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles r_unit.SelectedIndexChanged
        ' Only the label string changes; r keeps the typed number. For example, 4.7 with ＫΩ is
        ' stored as r = 4.7 and rut_txt = ＫΩ.
        Select Case r_unit.SelectedItem
            Case r_unit.Items(0)
                rut_txt = "ｍΩ"
            Case r_unit.Items(1)
                rut_txt = "Ω"
            Case r_unit.Items(2)
                rut_txt = "ＫΩ"
            Case r_unit.Items(3)
                rut_txt = "ＭΩ"
            Case r_unit.Items(4)
                rut_txt = "ＧΩ"
        End Select
        ' Focus returns with the text selected, so the user can retype or press Enter straight
        ' away.
        resistance.Focus()
        resistance.SelectionStart = 0
        resistance.SelectionLength = resistance.Text.Length
    End Sub

    Private Sub Coil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Coil.Click
        inductance.Visible = True : l_unit.Visible = True : inductance.Focus()
        inductance.SelectionStart = 0
        inductance.SelectionLength = inductance.Text.Length
        Resistor.Visible = False : Condenser.Visible = False : yokosen.Visible = False
    End Sub
    Private Sub inductance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles inductance.TextChanged
        If Not IsNumeric(inductance.Text) Then
            inductance.Text = "" : btnOK.Enabled = False
        Else
            l = CDbl(inductance.Text)
            sel_Image = Image_l
        End If
    End Sub
    Private Sub inductance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles inductance.KeyDown
        If e.KeyCode = Keys.Enter And inductance.Text <> "" Then
            btnOK.Enabled = True : btnOK.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same mapping as for resistance: lut_txt names the unit of l without converting it.
    ''' </summary>
    Private Sub l_unit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_unit.SelectedIndexChanged
        Select Case l_unit.SelectedItem
            Case l_unit.Items(0)
                lut_txt = "ｎＨ"
            Case l_unit.Items(1)
                lut_txt = "μＨ"
            Case l_unit.Items(2)
                lut_txt = "ｍＨ"
            Case l_unit.Items(3)
                lut_txt = "Ｈ"
        End Select
        inductance.Focus()
        inductance.SelectionStart = 0
        inductance.SelectionLength = inductance.Text.Length
    End Sub

    Private Sub Condenser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Condenser.Click
        capacity.Visible = True : c_unit.Visible = True : capacity.Focus()
        capacity.SelectionStart = 0
        capacity.SelectionLength = capacity.Text.Length
        Resistor.Visible = False : Coil.Visible = False : yokosen.Visible = False
    End Sub
    Private Sub capacity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles capacity.TextChanged
        ' Unlike the resistor and coil boxes, every edit here disables OK, so Enter must be
        ' pressed again after each change.
        btnOK.Enabled = False
        If Not IsNumeric(capacity.Text) Then
            capacity.Text = ""
        Else
            c = CDbl(capacity.Text) : sel_Image = Image_c
        End If
    End Sub
    Private Sub capacity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles capacity.KeyDown
        If e.KeyCode = Keys.Enter And capacity.Text <> "" Then
            ' Zero capacitance is refused: the message is shown and the dialog is closed. Because
            ' DialogResult was reset in Load, this close does not report OK.
            If c = 0 Then
                MsgBox("ｃ＝０は入力できません。", MsgBoxStyle.Critical, "電気回路インピーダンスの周波数特性 Ｖｅｒ．２．０")
                Me.Close()
            End If
            btnOK.Enabled = True : btnOK.Focus()
        End If
    End Sub
    Private Sub c_unit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_unit.SelectedIndexChanged
        Select Case c_unit.SelectedItem
            Case c_unit.Items(0)
                cut_txt = "ＰＦ"
            Case c_unit.Items(1)
                cut_txt = "ｎＦ"
            Case c_unit.Items(2)
                cut_txt = "μＦ"
            Case c_unit.Items(3)
                cut_txt = "Ｆ"
        End Select
        capacity.Focus()
        capacity.SelectionStart = 0
        capacity.SelectionLength = capacity.Text.Length
    End Sub

    Private Sub yokosen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles yokosen.Click
        ' The line carries no value, so OK is enabled straight away with no Enter step. The line
        ' control itself stays visible.
        sel_Image = Image_yoko : btnOK.Enabled = True
        Resistor.Visible = False : Coil.Visible = False : Condenser.Visible = False
    End Sub
End Class
