''' <summary>
''' Help > About: the program's name and version, closed with OK.
''' </summary>
Public Class About

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
End Class
