''' <summary>Placing, removing and calculating on Form1's grid, as a user does it.</summary>
<Collection("UI")>
Public Class CircuitTests
    ''' <summary>
    ''' Returns the texts of all controls on PictureBox1 in collection order, blank texts included,
    ''' so a length check counts every placed control.
    ''' </summary>
    Private Shared Function Labels(f As Form1) As String()
        Return CType(Member(f, "PictureBox1"), PictureBox).Controls.Cast(Of Control)().Select(Function(c) c.Text).ToArray()
    End Function

    ''' <summary>
    ''' Double-clicks label i of the named Label array on Form1 to delete that item; i is the number
    ''' the item got when placed, and numbering starts at 1.
    ''' </summary>
    Private Shared Sub Remove(f As Form1, name As String, i As Integer)
        Raise(CType(Member(f, name), Label())(i), "OnDoubleClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Places_R_L_and_C_with_their_values_in_base_units()
        Run(Sub()
                Dim f = Start()
                ' Each value is stored in base units: 4.7 ＫΩ becomes 4700, 10 μＨ becomes 1E-05 and
                ' 100 ＰＦ becomes 1E-10, as the slot-0 checks on r, l and c show.
                Place(f, 0, 0, "Resistor", "4.7", "ＫΩ")
                Place(f, 1, 1, "Coil", "10", "μＨ")
                Place(f, 2, 2, "Condenser", "100", "ＰＦ")
                Assert.Equal({"4.7ＫΩ", "10μＨ", "100ＰＦ"}, Labels(f))
                Assert.Equal(4700.0, CType(Member(f, "r"), Double())(0))
                Assert.Equal(0.00001, CType(Member(f, "l"), Double())(0), 15)
                Assert.Equal(1.0E-10, CType(Member(f, "c"), Double())(0), 15)
                ' sosi_count starts at 1 and grows by one per placed element, so three elements
                ' leave it at 4.
                Assert.Equal(4, Member(f, "sosi_count"))
                ' A thousands separator passes the numeric check and counts in the value.
                Remove(f, "sosilbl", 1)
                ' Label 1 was the resistor, so deleting it frees slot 0 of r and the new resistor
                ' lands there again.
                Place(f, 0, 0, "Resistor", "1,000")
                Assert.Equal(1000.0, CType(Member(f, "r"), Double())(0))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Refuses_a_resistor_of_1000_G_ohm_and_a_zero_capacitor()
        Run(Sub()
                Dim f = Start()
                ' 1000 ＧΩ is refused with a message while 999 ＧΩ below is accepted, so the bound
                ' is strictly under 1000 ＧΩ; a zero capacitor is refused too, and neither refusal
                ' leaves a label.
                Place(f, 0, 0, "Resistor", "1000", "ＧΩ")
                Assert.Contains("抵抗値は１０００ＧΩ未満にして下さい。", Messages)
                Place(f, 1, 0, "Condenser", "0")
                Assert.Contains("ｃ＝０は入力できません。", Messages)
                Assert.Empty(Labels(f))
                Place(f, 0, 0, "Resistor", "999", "ＧΩ")
                Assert.Equal({"999ＧΩ"}, Labels(f))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub The_trial_allows_one_of_each_element_and_reuses_a_freed_slot()
        Run(Sub()
                Dim f = Start()
                Dim kinds = {"Resistor", "Coil", "Condenser"}
                Dim refusals = {"これ以上抵抗は配置出来ません", "これ以上コイルは配置出来ません", "これ以上コンデンサは配置出来ません"}
                ' Each pass places one element of a kind, has a second of that kind refused with
                ' its own message, deletes the first and places again; the new one gets back the
                ' freed number i + 1 and the single slot 0 (rlcno), so a freed number is reused
                ' rather than advanced.
                For i = 0 To 2
                    Place(f, 0, i, kinds(i), "1")
                    Place(f, 1, i, kinds(i), "2")
                    Assert.Contains(refusals(i), Messages)
                    Remove(f, "sosilbl", i + 1)
                    Place(f, 1, i, kinds(i), "3")
                    Dim cell = Member(f, "lblcnt")(1, i)
                    Assert.Equal(i + 1, Member(cell, "sosino"))
                    Assert.Equal(0, Member(cell, "rlcno"))
                Next
                ' One element of each kind remains, each showing the value 3 from the
                ' re-placement.
                Assert.Equal(3, Labels(f).Length)
                Assert.All(Labels(f), Sub(t) Assert.StartsWith("3", t))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Places_and_removes_vertical_lines_only_in_the_upper_gap_below_row_0()
        Run(Sub()
                Dim f = Start()
                Dim pb = CType(Member(f, "PictureBox1"), PictureBox)
                ' Neither Line(f, 0, 0) nor a double-click at that point of the picture adds a
                ' control.
                Line(f, 0, 0)
                DoubleClickAt(pb, 80 + 74, 100 + 40 + 30)
                Assert.Equal(0, pb.Controls.Count)
                ' Line(f, 0, 1) stores 1 in tateban(0, 1) and Line(f, -1, 1) stores 2 in
                ' tateban(15, 1), so the column left of 0 is kept at index 15 and each cell holds
                ' the line's placement number.
                Line(f, 0, 1)
                Line(f, -1, 1)
                Dim tateban = CType(Member(f, "tateban"), Integer(,))
                Assert.Equal(1, tateban(0, 1))
                Assert.Equal(2, tateban(15, 1))
                ' The first line becomes a 4 by 40 pixel label at (152, 127).
                Assert.Equal(New Rectangle(152, 127, 4, 40), pb.Controls(0).Bounds)
                Remove(f, "tatelbl", 1)
                Assert.Equal(0, tateban(0, 1))
                Assert.Equal(1, pb.Controls.Count)
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Removing_an_element_or_a_wire_clears_its_cell()
        Run(Sub()
                Dim f = Start()
                ' Deleting the only element sets its l slot and its sosi entry to -1, so a later
                ' calculation reports that no element is placed.
                Place(f, 3, 2, "Coil", "5")
                Remove(f, "sosilbl", 1)
                Assert.Empty(Labels(f))
                Assert.Equal(-1.0, CType(Member(f, "l"), Double())(0))
                Assert.Equal(-1, CType(Member(f, "sosi"), Integer())(1))
                Calc(f)
                Assert.Contains("素子を配置してください。", Messages)
                ' The file holds one yoko record and a count record; after opening it, deleting
                ' yoko label 1 zeroes yokoban(4, 1), sets yokoflg(1) to -1 and empties the picture
                ' box.
                IO.File.WriteAllLines("/tmp/impfreq-wire.txt", {"yoko", "4", "1", "1", "count", "1", "0", "0", "0", "2", "1"})
                FileTests.Open(f, "/tmp/impfreq-wire.txt")
                Remove(f, "yokolbl", 1)
                Assert.Equal(0, CType(Member(f, "yokoban"), Integer(,))(4, 1))
                Assert.Equal(-1, CType(Member(f, "yokoflg"), Integer())(1))
                Assert.Empty(CType(Member(f, "PictureBox1"), PictureBox).Controls)
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Series_R_and_L_in_one_row()
        Run(Sub()
                Dim f = Start()
                Place(f, 0, 0, "Resistor", "100")
                Place(f, 1, 0, "Coil", "10", "ｍＨ")
                Calc(f)
                ' At the default 60 Hz, 10 ｍＨ gives ωL = 2π·60·0.01 ≈ 3.77 Ω; |Z| = √(100² +
                ' 3.77²) ≈ 100.1 Ω and the phase is atan(3.77/100) ≈ 2.159°, listed as real part,
                ' reactance, magnitude, phase.
                Assert.Equal("100 Ω ＋ｊ 3.77 Ω 100.1 Ω 2.159", Result(f))
                ' A successful calculation enables the graph button and turns the placed element's
                ' label red.
                Assert.True(CType(Member(f, "freq_char_grf"), Button).Enabled)
                Assert.Equal(Color.Red, CType(Member(f, "sosilbl"), Label())(1).ForeColor)
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub R_above_C_joined_on_both_sides_is_parallel()
        Run(Sub()
                Dim f = Start()
                Place(f, 0, 0, "Resistor", "100")
                Place(f, 0, 1, "Condenser", "10")
                ' Lines on both sides make the stacked R and C parallel; with Xc = 1/(2π·60·1E-05)
                ' ≈ 265.3 Ω, R·(−jXc)/(R − jXc) gives 100·265.3²/(100² + 265.3²) ≈ 87.56 Ω and
                ' −100²·265.3/(100² + 265.3²) ≈ −33.01 Ω.
                Line(f, -1, 1)
                Line(f, 0, 1)
                Calc(f)
                Assert.Equal("87.56 Ω －ｊ 33.01 Ω 93.57 Ω -20.66", Result(f))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Calculation_errors_empty_grid_frequency_1000_and_too_large()
        Run(Sub()
                Dim f = Start()
                Calc(f)
                Assert.Contains("素子を配置してください。", Messages)
                ' 999 ＧΩ can be placed but its impedance is too large to calculate, and the failed
                ' calculation leaves the graph button disabled.
                Place(f, 0, 0, "Resistor", "999", "ＧΩ")
                Calc(f)
                Assert.Contains("インピーダンスが大きすぎます。計算出来ません。", Messages)
                Assert.False(CType(Member(f, "freq_char_grf"), Button).Enabled)
                Dim inp = CType(Member(f, "freq_inp"), NumericUpDown)
                ' A frequency of 1000 is refused at calculation and the box falls back to 60.
                inp.Value = 1000
                Calc(f)
                Assert.Contains("１０００未満の数値を入力して下さい。", Messages)
                Assert.Equal(60.0, Val(inp.Text))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Results_take_the_unit_that_keeps_them_under_1000()
        Run(Sub()
                Dim f = Start()
                ' Unit index 1 with value 1 acts as 1 kHz: ωL = 2π·1000·1 ≈ 6283 Ω shows as 6.283
                ' ＫΩ, |Z| = √(4.7² + 6.283²) ≈ 7.847 ＫΩ and atan(6.283/4.7) ≈ 53.2°.
                CType(Member(f, "freq_unit"), ComboBox).SelectedIndex = 1
                CType(Member(f, "freq_inp"), NumericUpDown).Value = 1
                Place(f, 0, 0, "Resistor", "4.7", "ＫΩ")
                Place(f, 1, 0, "Coil", "1", "Ｈ")
                Calc(f)
                Assert.Equal("4.7 ＫΩ ＋ｊ 6.283 ＫΩ 7.847 ＫΩ 53.2", Result(f))
                ' After both labels go, 2.2 ＭΩ and 5 ＧΩ each come back in the unit that keeps the
                ' number under 1000, while a zero reactance stays in Ω.
                Remove(f, "sosilbl", 2)
                Remove(f, "sosilbl", 1)
                Place(f, 0, 0, "Resistor", "2.2", "ＭΩ")
                Calc(f)
                Assert.Equal("2.2 ＭΩ ＋ｊ 0 Ω 2.2 ＭΩ 0", Result(f))
                Remove(f, "sosilbl", 1)
                Place(f, 0, 0, "Resistor", "5", "ＧΩ")
                Calc(f)
                Assert.Equal("5 ＧΩ ＋ｊ 0 Ω 5 ＧΩ 0", Result(f))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub The_phase_sign_follows_the_reactance()
        Run(Sub()
                Dim f = Start()
                ' A lone 10 μＦ at 60 Hz gives −j265.3 Ω at −90°; adding 100 Ω in series gives
                ' √(100² + 265.3²) ≈ 283.5 Ω at atan(−265.3/100) ≈ −69.34°; a lone 1 Ｈ gives +j377
                ' Ω at +90°.
                Place(f, 0, 0, "Condenser", "10")
                Calc(f)
                Assert.Equal("0 Ω －ｊ 265.3 Ω 265.3 Ω -90", Result(f))
                Place(f, 1, 0, "Resistor", "100")
                Calc(f)
                Assert.Equal("100 Ω －ｊ 265.3 Ω 283.5 Ω -69.34", Result(f))
                Remove(f, "sosilbl", 1)
                Remove(f, "sosilbl", 2)
                Place(f, 0, 0, "Coil", "1", "Ｈ")
                Calc(f)
                Assert.Equal("0 Ω ＋ｊ 377 Ω 377 Ω 90", Result(f))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub The_frequency_box_sets_its_decimals_and_edits_clear_the_results()
        Run(Sub()
                Dim f = Start()
                Dim inp = CType(Member(f, "freq_inp"), NumericUpDown)
                ' 5.5 gets three decimal places and 150 gets one, and Enter moves focus to the
                ' calculate button.
                inp.Value = 5.5D
                Raise(inp, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Assert.Equal(3, inp.DecimalPlaces)
                Assert.True(CType(Member(f, "imp_calc"), Button).Focused)
                inp.Value = 150
                Raise(inp, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Assert.Equal(1, inp.DecimalPlaces)
                Place(f, 0, 0, "Resistor", "100")
                Calc(f)
                ' Changing the unit, and later the value, blanks the numbers in the result but
                ' keeps the unit texts, and disables the graph button, so results of the old
                ' frequency are not left showing.
                CType(Member(f, "freq_unit"), ComboBox).SelectedIndex = 3
                Assert.Equal("ＧＨｚ", CType(Member(f, "freq_unit"), ComboBox).Text)
                Assert.Equal(" Ω ＋ｊ  Ω  Ω ", Result(f))
                Assert.False(CType(Member(f, "freq_char_grf"), Button).Enabled)
                Calc(f)
                inp.Value = 200
                Assert.Equal(" Ω ＋ｊ  Ω  Ω ", Result(f))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Clear_empties_the_grid_and_restarts_the_counters()
        Run(Sub()
                Dim f = Start()
                Place(f, 0, 0, "Resistor", "100")
                Line(f, 0, 1)
                ' Clear removes every label and resets sosi_count to 1, r_no to 0 and tate_no to
                ' 1, after which a resistor of 7 shows as 7Ω.
                CType(Member(f, "clear"), Button).PerformClick()
                Assert.Empty(Labels(f))
                Assert.Equal(1, Member(f, "sosi_count"))
                Assert.Equal(0, Member(f, "r_no"))
                Assert.Equal(1, Member(f, "tate_no"))
                Place(f, 2, 2, "Resistor", "7")
                Assert.Equal({"7Ω"}, Labels(f))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Exit_button_and_menu_close_the_program()
        Run(Sub()
                Dim f = Start()
                Release(f)
                ' Both the owari button and File > Exit dispose the form.
                CType(Member(f, "owari"), Button).PerformClick()
                Assert.True(f.IsDisposed)
                Dim g = Start()
                Release(g)
                Click(Member(g, "mnuFileExit"))
                Assert.True(g.IsDisposed)
            End Sub)
    End Sub
End Class
