Imports System.IO

''' <summary>
''' Shares the xUnit "UI" collection, so these tests never run in parallel with other tests in that
''' collection on the one UI thread and its shared Messages and Dialogs lists.
''' </summary>
<Collection("UI")>
Public Class StartTests
    <Fact>
    Public Sub Starts_in_the_trial_edition_with_its_grid_and_buttons()
        Run(Sub()
                ' Start queues Cancel for the registration dialog, so the cancelled registration
                ' must leave no IMPFREQ.TEX behind.
                Dim f = Start()
                Assert.Equal("ユーザー登録", Dialogs(0))
                Assert.Contains("本プログラムは、評価版となります。", Messages)
                Assert.EndsWith("［評価版］", f.Text)
                Assert.False(File.Exists("IMPFREQ.TEX"))
                For Each name In {"PictureBox1", "freq_inp", "freq_unit", "imp_calc", "clear", "owari", "freq_char_grf"}
                    Assert.True(CType(Member(f, name), Control).Visible, name)
                Next
                ' The graph button is shown but starts disabled.
                Assert.False(CType(Member(f, "freq_char_grf"), Button).Enabled)
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub A_wrong_registration_number_is_written_and_stays_in_the_trial()
        Run(Sub()
                File.Delete("IMPFREQ.TEX")
                Answer(Sub(d)
                           Find(Of TextBox)(d, "txtName").Text = "山田"
                           Find(Of TextBox)(d, "txtNumber").Text = "12345"
                           Find(Of Button)(d, "btnOK").PerformClick()
                       End Sub)
                ' Created directly rather than through Start, so the queued answer handles the
                ' registration dialog instead of Cancel.
                Dim f As New Form1()
                f.Show()
                ' The file keeps the number first, then the name.
                Assert.Equal({"12345", "山田"}, File.ReadAllLines("IMPFREQ.TEX"))
                Assert.Equal(0, f.passflg)
                Assert.EndsWith("［評価版］", f.Text)
                Finish(f)
                ' Cleared so the second start's dialog is checked at index 0.
                Dialogs.Clear()
                Dim g As New Form1()
                g.Show()
                ' Even with a number stored, the registration dialog opens again.
                Assert.Equal("ユーザー登録", Dialogs(0))
                Assert.Equal(0, g.passflg)
                Finish(g)
                File.Delete("IMPFREQ.TEX")
            End Sub)
    End Sub
End Class
