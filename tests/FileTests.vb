Imports System.IO

''' <summary>File > Open and File > Save As, through Mono's file dialogs.</summary>
<Collection("UI")>
Public Class FileTests
    ''' <summary>
    ''' Trims each label's text and drops blank ones, so only labels that show text are compared.
    ''' </summary>
    Private Shared Function Labels(f As Form1) As String()
        Return CType(Member(f, "PictureBox1"), PictureBox).Controls.OfType(Of Label)().Select(Function(c) c.Text.Trim()).Where(Function(t) t <> "").ToArray()
    End Function

    ''' <summary>
    ''' A press, one move and a release on PictureBox1, selecting the rectangle between the two
    ''' points.
    ''' </summary>
    Private Shared Sub Drag(f As Form1, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
        Dim pb = CType(Member(f, "PictureBox1"), PictureBox)
        Mouse(pb, "OnMouseDown", x1, y1)
        Mouse(pb, "OnMouseMove", x2, y2)
        Mouse(pb, "OnMouseUp", x2, y2)
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with path, then runs File &gt; Open; CircuitTests also calls
    ''' this.
    ''' </summary>
    Public Shared Sub Open(f As Form1, path As String)
        Answer(Choose(path))
        Click(Member(f, "mnuFileOpen"))
    End Sub

    <Fact>
    Public Sub A_saved_region_opens_again_with_the_same_labels_and_impedance()
        Run(Sub()
                Dim path = "/tmp/impfreq-saved.txt"
                File.Delete(path)
                Dim dir = Directory.GetCurrentDirectory()
                Dim f = Start()
                Place(f, 0, 0, "Resistor", "100")
                Place(f, 1, 0, "Coil", "10", "ｍＨ")
                Calc(f)
                Dim before = Result(f)
                ' Dragging from (82, 102) to (250, 150) covers both elements and enables Save As;
                ' the second calculation matching the first shows the file kept the circuit.
                Drag(f, 82, 102, 250, 150)
                Assert.True(CType(Member(f, "mnuFileSaveAs"), MenuItem).Enabled)
                Answer(Choose(path))
                Click(Member(f, "mnuFileSaveAs"))
                ' After saving, the title ends with a full-width dash and the file name.
                Assert.EndsWith("－impfreq-saved.txt", f.Text)
                CType(Member(f, "clear"), Button).PerformClick()
                Open(f, path)
                Assert.Equal({"100Ω", "10ｍＨ"}, Labels(f))
                Calc(f)
                Assert.Equal(before, Result(f))
                ' A drag from above and left of the grid to beyond its far corner saves the whole grid.
                Drag(f, 2, 2, 1270, 900)
                Answer(Choose(path))
                Click(Member(f, "mnuFileSaveAs"))
                ' Saving the whole grid writes a count record.
                Assert.Contains("count", File.ReadAllLines(path))
                CType(Member(f, "clear"), Button).PerformClick()
                Open(f, path)
                Assert.Equal({"100Ω", "10ｍＨ"}, Labels(f))
                ' The dialogs leave the working directory as it was.
                Assert.Equal(dir, Directory.GetCurrentDirectory())
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub A_written_file_with_a_wire_and_lines_gives_its_circuit_impedance()
        Run(Sub()
                Dim path = "/tmp/impfreq-written.txt"
                File.WriteAllLines(path, {"sosi", "0", "0", "1", "0", "0", "100", "sosi", "0", "1", "2", "2", "0", "1E-05",
                                          "yoko", "1", "0", "1", "sosi", "2", "0", "3", "1", "0", "0.01",
                                          "tate", "15", "1", "1", "tate", "0", "1", "2", "count", "4", "1", "1", "1", "2", "3"})
                Dim f = Start()
                Open(f, path)
                Assert.Equal({"100Ω", "10μＦ", "10ｍＨ"}, Labels(f))
                ' R 100 and C 1E-05 are stacked in column 0 and joined by two tate records, and
                ' 0.01 sits in column 2 after a yoko wire, so Z is the parallel pair 87.56 −j33.01
                ' Ω plus the coil's +j3.77 Ω: 87.56 −j29.24 Ω, |Z| ≈ 92.31 Ω, −18.47°.
                Calc(f)
                Assert.Equal("87.56 Ω －ｊ 29.24 Ω 92.31 Ω -18.47", Result(f))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub A_coordinate_outside_the_grid_is_reported_and_earlier_records_stay()
        Run(Sub()
                Dim path = "/tmp/impfreq-bad.txt"
                ' The value 1000 shows as 1ＫΩ; the yoko record at x 20 lies outside the grid,
                ' giving exactly one new message while the element read before it stays.
                File.WriteAllLines(path, {"sosi", "0", "0", "1", "0", "0", "1000", "yoko", "20", "0", "1"})
                Dim f = Start()
                Dim seen = Messages.Count
                Open(f, path)
                Assert.Equal(seen + 1, Messages.Count)
                Assert.Equal({"1ＫΩ"}, Labels(f))
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Save_As_needs_a_drag_right_and_down_over_more_than_a_cell()
        Run(Sub()
                Dim f = Start()
                Dim save = CType(Member(f, "mnuFileSaveAs"), MenuItem)
                ' A drag up and left, or one of only 50 by 20 pixels, leaves Save As disabled; 200
                ' by 80 right and down enables it, and a plain click disables it again.
                Drag(f, 300, 200, 100, 120)
                Assert.False(save.Enabled)
                Drag(f, 100, 120, 150, 140)
                Assert.False(save.Enabled)
                Drag(f, 100, 120, 300, 200)
                Assert.True(save.Enabled)
                Raise(CType(Member(f, "PictureBox1"), PictureBox), "OnClick", EventArgs.Empty)
                Assert.False(save.Enabled)
                Finish(f)
            End Sub)
    End Sub
End Class
