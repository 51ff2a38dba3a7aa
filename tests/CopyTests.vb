''' <summary>Edit > Copy in both windows, through the user32.dll stand-in and libgdiplus.</summary>
<Collection("UI")>
Public Class CopyTests
    ''' <summary>
    ''' Samples every fourth pixel in each direction, so the count is about one sixteenth of the
    ''' matching pixels, which is why callers divide the area by 16.
    ''' </summary>
    Private Shared Function Count(b As Bitmap, c As Color) As Integer
        Dim n = 0
        For x = 0 To b.Width - 1 Step 4
            For y = 0 To b.Height - 1 Step 4
                If b.GetPixel(x, y).ToArgb() = c.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>Edit > Copy in the window, then the image types the clipboard offers to another program.</summary>
    Private Shared Function Copied(w As Form) As String
        ' The window is activated first, since the copy captures the active window.
        w.Activate()
        Application.DoEvents()
        Click(Member(w, "mnuEditCopy"))
        ' About 400 ms of event pumping lets the copy reach the clipboard before xclip asks for
        ' it.
        For i = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
        Dim p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xclip", "-o -selection clipboard -t TARGETS") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim targets = p.StandardOutput.ReadToEndAsync()
        ' This program owns the clipboard, so its message loop must keep running while xclip
        ' reads, or xclip would get no answer.
        While Not p.HasExited
            Application.DoEvents()
        End While
        Return targets.Result
    End Function

    <Fact>
    Public Sub Copy_captures_the_active_window_in_both_windows()
        Run(Sub()
                Dim f = Start()
                Place(f, 0, 1, "Resistor", "100")
                Assert.Contains("BITMAP", Copied(f))
                Dim b = Form1.CaptureActiveWindow()
                Assert.InRange(b.Width, f.ClientSize.Width, f.Width)
                Assert.InRange(b.Height, f.ClientSize.Height, f.Height)
                ' More than a quarter of the capture must be the form's back colour: sampled count
                ' above area/16/4.
                Assert.True(Count(b, f.BackColor) > b.Width * b.Height / 16 / 4)
                ' The placed element shows its white picture and its dark value text.
                Dim lbl = CType(Member(f, "PictureBox1"), Control).Controls.OfType(Of Label)().Single()
                Dim r = f.RectangleToClient(lbl.RectangleToScreen(lbl.ClientRectangle))
                ' The captured window holds the menu bar above the client area.
                r.Offset((b.Width - f.ClientSize.Width) \ 2, b.Height - f.ClientSize.Height)
                Dim shown = b.Clone(r, b.PixelFormat)
                Assert.True(Count(shown, Color.White) > 0)
                ' A pixel darker than brightness 0.3 stands for the value text.
                Assert.NotEmpty(From x In Enumerable.Range(0, shown.Width), y In Enumerable.Range(0, shown.Height) Where shown.GetPixel(x, y).GetBrightness() < 0.3)
                Calc(f)
                CType(Member(f, "freq_char_grf"), Button).PerformClick()
                Dim g = Application.OpenForms.OfType(Of freq_chr_grf)().Last()
                Assert.Contains("BITMAP", Copied(g))
                Dim c = Form1.CaptureActiveWindow()
                Assert.InRange(c.Width, g.ClientSize.Width, g.Width)
                Assert.True(Count(c, Color.FromArgb(50, 50, 170)) > c.Width * c.Height / 16 / 4)
                g.Close()
                ' CaptureScreen returns the whole primary screen, which still shows Form1 once the
                ' graph has closed.
                Dim screen = Form1.CaptureScreen()
                Assert.Equal(Windows.Forms.Screen.PrimaryScreen.Bounds.Size, screen.Size)
                Assert.True(Count(screen, f.BackColor) > 0)
                Finish(f)
            End Sub)
    End Sub
End Class
