Imports System.Drawing.Printing

''' <summary>The graph window: curves, scale controls, cursor readouts, closing, printing.</summary>
<Collection("UI")>
Public Class GraphTests
    ''' <summary>Series R 100 Ω and L 10 ｍＨ, calculated, and the graph window opened from Form1.</summary>
    Private Shared Function Graph(ByRef f As Form1) As freq_chr_grf
        ' Form1 is handed back through f so the test can check it and finish it after the graph
        ' closes.
        f = Start()
        Place(f, 0, 0, "Resistor", "100")
        Place(f, 1, 0, "Coil", "10", "ｍＨ")
        Calc(f)
        CType(Member(f, "freq_char_grf"), Button).PerformClick()
        Return Application.OpenForms.OfType(Of freq_chr_grf)().Last()
    End Function

    ''' <summary>
    ''' Renders the control into a bitmap of its own size through DrawToBitmap, so its pixels can be
    ''' read.
    ''' </summary>
    Private Shared Function Picture(c As Control) As Bitmap
        Dim b As New Bitmap(c.Width, c.Height)
        c.DrawToBitmap(b, New Rectangle(0, 0, c.Width, c.Height))
        Return b
    End Function

    ''' <summary>|Z| and phase in degrees of the series R 100 Ω and L 10 ｍＨ that Graph draws.</summary>
    Private Shared Function Magnitude(fr As Double) As Double
        ' |Z| = √(R² + (2πfL)²) with R = 100 and L = 0.01; at 1 kHz ωL ≈ 62.83 and |Z| ≈ 118.1 Ω.
        Return Math.Sqrt(100 ^ 2 + (2 * Math.PI * fr * 0.01) ^ 2)
    End Function

    Private Shared Function Phase(fr As Double) As Double
        ' Phase in degrees is atan(ωL/R); at 1 kHz atan(0.6283) ≈ 32.1°.
        Return Math.Atan(2 * Math.PI * fr * 0.01 / 100) * 180 / Math.PI
    End Function

    ''' <summary>Whether a red curve pixel lies within 3 px of (x, y).</summary>
    Private Shared Function RedNear(b As Bitmap, x As Double, y As Double) As Boolean
        ' Scans a 7 by 7 square around the point, skipping pixels off the bitmap; red means R
        ' above 200 with G and B below 80.
        For dx = -3 To 3
            For dy = -3 To 3
                Dim px = CInt(x) + dx, py = CInt(y) + dy
                If px >= 0 AndAlso py >= 0 AndAlso px < b.Width AndAlso py < b.Height Then
                    Dim c = b.GetPixel(px, py)
                    If c.R > 200 AndAlso c.G < 80 AndAlso c.B < 80 Then Return True
                End If
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub Curves_sit_where_Z_and_the_phase_of_series_R_and_L_map()
        Run(Sub()
                Dim f As Form1 = Nothing
                Dim g = Graph(f)
                ' Form1 is disabled while the graph window is open.
                Assert.False(f.Enabled)
                Dim imp = Picture(Find(Of PictureBox)(g, "ImpGrf"))
                Dim phs = Picture(Find(Of PictureBox)(g, "PhaseGrf"))
                Dim w = imp.Width, h = imp.Height
                For Each fr In {1000.0, 10000.0, 100000.0}
                    ' The default axes put 10² to 10⁶ Hz across the width (four decades), |Z| from
                    ' 10² to 10⁸ Ω up the height (six decades) and phase 0 to 180° up the height;
                    ' at 1 kHz x = w/4 and 118.1 Ω gives y = h − 0.072·h/6.
                    Dim x = (Math.Log10(fr) - 2) * w / 4
                    Dim z = Magnitude(fr)
                    Dim deg = Phase(fr)
                    Assert.True(RedNear(imp, x, h - (Math.Log10(z) - 2) * h / 6), "|Z| at " & fr)
                    Assert.True(RedNear(phs, x, h - deg * h / 180), "phase at " & fr)
                    ' No red 20 px above the |Z| point, so the curve is a thin line and not a
                    ' filled area.
                    Assert.False(RedNear(imp, x, h - (Math.Log10(z) - 2) * h / 6 - 20), "no |Z| above at " & fr)
                Next
                g.Close()
                Finish(f)
            End Sub)
    End Sub

    Private Shared Function Steps(g As freq_chr_grf, button As String, field As String, times As Integer) As Double()
        ' Clicks the button the given number of times and reads the field after each click.
        Return Enumerable.Range(1, times).Select(Function(i)
                                                     Find(Of Button)(g, button).PerformClick()
                                                     Return CDbl(Member(g, field))
                                                 End Function).ToArray()
    End Function

    <Fact>
    Public Sub Scale_controls_step_through_their_tables_and_stop_at_the_ends()
        Run(Sub()
                Dim f As Form1 = Nothing
                Dim g = Graph(f)
                ' HF_POS multiplies f_start by 10 up to 1E+08 and then stops; LF_POS divides it by
                ' 10 down to 0.01 and stops there.
                Assert.Equal({1000.0, 10000.0, 100000.0, 1000000.0, 10000000.0, 100000000.0, 100000000.0}, Steps(g, "HF_POS", "f_start", 7))
                Assert.Equal({10000000.0, 1000000.0, 100000.0, 10000.0, 1000.0, 100.0, 10.0, 1.0, 0.1, 0.01, 0.01}, Steps(g, "LF_POS", "f_start", 11))
                ' g_start steps by decades between 0.01 and 1E+05, and p_start by 30° between −120
                ' and 0, each holding at its end.
                Assert.Equal({1000.0, 10000.0, 100000.0, 100000.0}, Steps(g, "Up_Imp_Pos", "g_start", 4))
                Assert.Equal({10000.0, 1000.0, 100.0, 10.0, 1.0, 0.1, 0.01, 0.01}, Steps(g, "Down_Imp_Pos", "g_start", 8))
                Assert.Equal({-30.0, -60.0, -90.0, -120.0, -120.0}, Steps(g, "Down_Phs_Pos", "p_start", 5))
                Assert.Equal({-90.0, -60.0, -30.0, 0.0, 0.0}, Steps(g, "Up_Phs_Pos", "p_start", 5))
                ' hscale40 sets bdhsclno to 0 and f_end to 100·f_start, hscale80 to 10000·f_start;
                ' Imp_Range80 spans four decades of impedance and Phs_Range120 a 120° phase span.
                Find(Of RadioButton)(g, "hscale40").Checked = True
                Assert.Equal(0, g.bdhsclno)
                Assert.Equal(100 * g.f_start, g.f_end)
                Find(Of RadioButton)(g, "hscale80").Checked = True
                Assert.Equal(10000 * g.f_start, g.f_end)
                Find(Of RadioButton)(g, "Imp_Range80").Checked = True
                Assert.Equal(0, g.impsclno)
                Assert.Equal(g.g_start * 10000, g.g_end)
                Find(Of RadioButton)(g, "Phs_Range120").Checked = True
                Assert.Equal(0, g.phssclno)
                Assert.Equal(g.p_start + 120, g.p_end)
                g.Close()
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub The_cursor_readout_shows_frequency_and_value_and_a_click_holds_it()
        Run(Sub()
                Dim f As Form1 = Nothing
                Dim g = Graph(f)
                Dim imp = Find(Of PictureBox)(g, "ImpGrf")
                ' At (0, 0), the top left, the readouts show the low frequency end, 100 Hz, and
                ' the top of each scale, 100 ＭΩ and 180°.
                Mouse(imp, "OnMouseMove", 0, 0)
                Assert.Equal(" 100Hz", Find(Of Label)(g, "Label7").Text)
                Assert.Equal(" 100ＭΩ", Find(Of Label)(g, "Label8").Text)
                ' A click holds the readout: later moves and leaving keep 100 ＭΩ shown, whereas
                ' leaving the phase graph without a click hides its readout.
                Raise(imp, "OnClick", EventArgs.Empty)
                Mouse(imp, "OnMouseMove", 50, 50)
                Raise(imp, "OnMouseLeave", EventArgs.Empty)
                Assert.Equal(" 100ＭΩ", Find(Of Label)(g, "Label8").Text)
                Assert.True(Find(Of Label)(g, "Label8").Visible)
                Dim phs = Find(Of PictureBox)(g, "PhaseGrf")
                Mouse(phs, "OnMouseMove", 0, 0)
                Assert.Equal(" 100Hz", Find(Of Label)(g, "Label9").Text)
                Assert.Equal(" 180°", Find(Of Label)(g, "Label10").Text)
                Raise(phs, "OnMouseLeave", EventArgs.Empty)
                Assert.False(Find(Of Label)(g, "Label10").Visible)
                g.Close()
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Closing_by_button_or_menu_enables_Form1_and_its_graph_button()
        Run(Sub()
                Dim f As Form1 = Nothing
                Dim g = Graph(f)
                ' Button1 and mnuPrintReturn both close the graph and re-enable Form1 and its
                ' graph button.
                Find(Of Button)(g, "Button1").PerformClick()
                Assert.True(g.IsDisposed)
                Assert.True(f.Enabled)
                Assert.True(CType(Member(f, "freq_char_grf"), Button).Enabled)
                CType(Member(f, "freq_char_grf"), Button).PerformClick()
                g = Application.OpenForms.OfType(Of freq_chr_grf)().Last()
                Click(Member(g, "mnuPrintReturn"))
                Assert.True(g.IsDisposed)
                Assert.True(f.Enabled)
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub The_printed_page_holds_both_curves_inside_their_panels()
        Run(Sub()
                Dim f As Form1 = Nothing
                Dim g = Graph(f)
                Dim doc = CType(Member(g, "PrintDocument1"), PrintDocument)
                ' PreviewPrintController renders the page into an image rather than to a printer,
                ' so the printed output can be read as pixels.
                Dim preview As New PreviewPrintController()
                doc.PrintController = preview
                doc.Print()
                Dim pages = preview.GetPreviewPageInfo()
                Assert.Single(pages)
                Dim page As New Bitmap(pages(0).Image)
                Dim s = doc.DefaultPageSettings
                Dim left = s.Margins.Left, top = s.Margins.Top
                ' Inside the margins each panel takes a third of the height, the phase panel
                ' starting a twentieth of the height below the |Z| panel, and both use the same
                ' decade mapping as on screen.
                Dim w = page.Width - left - s.Margins.Right, h = (page.Height - top - s.Margins.Bottom) / 3, gap = (page.Height - top - s.Margins.Bottom) / 20
                For Each fr In {1000.0, 10000.0, 100000.0}
                    Dim x = left + (Math.Log10(fr) - 2) * w / 4
                    Dim z = Magnitude(fr)
                    Dim deg = Phase(fr)
                    Assert.True(RedNear(page, x, top + h - (Math.Log10(z) - 2) * h / 6), "|Z| at " & fr)
                    Assert.True(RedNear(page, x, top + 2 * h + gap - deg * h / 180), "phase at " & fr)
                Next
                ' Every other row down the page's middle column must hold no red outside the two
                ' panels, so curves stay clipped to them.
                For y = 0 To page.Height - 1 Step 2
                    Dim inside = (y >= top AndAlso y <= top + h) OrElse (y >= top + h + gap AndAlso y <= top + 2 * h + gap)
                    If Not inside Then Assert.False(RedNear(page, page.Width \ 2, y), "red outside the panels at y " & y)
                Next
                g.Close()
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Preview_page_setup_and_print_run_through_the_menu_and_print_a_PDF()
        Run(Sub()
                Dim f As Form1 = Nothing
                Dim g = Graph(f)
                ' The finished print is detected as one new file in the PDF folder of the user
                ' profile, polled for up to 15 seconds.
                Dim pdf = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
                Dim before = If(IO.Directory.Exists(pdf), IO.Directory.GetFiles(pdf).Length, 0)
                Dim seen = Messages.Count, opened = Dialogs.Count
                ' The preview stays open until it has rendered its page, as a user sees it.
                Dim rendered = 0, t0 = Now
                ' EndPrint counts rendered pages, and the preview is closed only once one has
                ' rendered or 10 seconds have passed.
                AddHandler CType(Member(g, "PrintDocument1"), PrintDocument).EndPrint, Sub() rendered += 1
                Answer(Sub(d)
                           While rendered = 0 AndAlso (Now - t0).TotalSeconds < 10
                               Application.DoEvents()
                           End While
                           d.Close()
                       End Sub)
                Click(Member(g, "mnuPrintPreview"))
                Assert.Equal(1, rendered)
                ' Page setup and print are confirmed with OK; with the preview that makes three
                ' dialogs, and no message appears.
                Answer(Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
                Click(Member(g, "mnuPrintPageSetup"))
                Answer(Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
                Click(Member(g, "mnuPrintPrint"))
                Assert.Equal(opened + 3, Dialogs.Count)
                Assert.Equal(seen, Messages.Count)
                t0 = Now
                While (Now - t0).TotalSeconds < 15 AndAlso If(IO.Directory.Exists(pdf), IO.Directory.GetFiles(pdf).Length, 0) = before
                    Threading.Thread.Sleep(200)
                End While
                Assert.Equal(before + 1, IO.Directory.GetFiles(pdf).Length)
                g.Close()
                Finish(f)
            End Sub)
    End Sub
End Class
