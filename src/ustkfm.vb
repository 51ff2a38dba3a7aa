''' <summary>
''' Registration dialog shown by Form1 at load. After it closes, Form1 reads passflg, and on OK
''' writes torokuno and usname into IMPFREQ.TEX.
''' </summary>
Public Class ustkfm

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Public passflg As Integer = 0
    Public usname As String
    Public torokuno As String

    ''' <summary>
    ''' The number is checked against the key its owner Form1 holds; the dialog has no key of its
    ''' own. Cancel leaves passflg as it was.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        usname = txtName.Text
        torokuno = txtNumber.Text
        If StrComp(CType(Owner, Form1).passwd, torokuno) = 0 Then
            passflg = 1
        Else
            passflg = 0
        End If
    End Sub
End Class
