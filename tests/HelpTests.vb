Imports System.IO

''' <summary>Help > About and Help > Contents.</summary>
<Collection("UI")>
Public Class HelpTests
    <Fact>
    Public Sub About_opens_over_Form1_and_closes_with_OK()
        Run(Sub()
                Dim f = Start()
                Dim about As Form = Nothing
                Answer(Sub(d)
                           about = d
                           ' The About dialog is owned by Form1, shows the program's name and
                           ' version in its only label and closes with OK through its only button.
                           Assert.Same(f, d.Owner)
                           Assert.Contains("電気回路インピーダンスの周波数特性　Ｖｅｒ．２．０１", d.Controls.OfType(Of Label)().Single().Text)
                           d.Controls.OfType(Of Button)().Single().PerformClick()
                       End Sub)
                Click(Member(f, "mnuHelpAbout"))
                Assert.Equal(DialogResult.OK, about.DialogResult)
                Finish(f)
            End Sub)
    End Sub

    <Fact>
    Public Sub Contents_finds_the_help_page_beside_the_program()
        Run(Sub()
                Dim f = Start()
                Dim seen = Messages.Count
                ' Mono's Help.ShowHelp runs the viewer MONO_HELP_VIEWER names with the page's name.
                Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", "true")
                ' Help > Contents raises no new message, and the page ImpFreqHelp.htm sits beside
                ' the program's assembly with the expected text.
                Click(Member(f, "mnuHelpIndex"))
                Assert.Equal(seen, Messages.Count)
                Dim page = Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), "ImpFreqHelp.htm")
                Assert.Contains("評価版", File.ReadAllText(page))
                Finish(f)
            End Sub)
    End Sub
End Class
