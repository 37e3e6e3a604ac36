''' <summary>
''' Shows "DfClip" and the shared Version value in Label1 when loaded, and closes itself when
''' Button1 is clicked.
''' </summary>
Public Class Form5

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'タイトルと版を表示
        Label1.Text = "DfClip " & Version
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub
End Class
