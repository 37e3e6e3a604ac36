Imports WindowsApplication9

Public Class StartTests
    <Fact>
    Sub Start()
        Dim Log As String = Application.StartupPath & "/Log.Dwl"
        Dim Title As String = ""
        'Enter で閉じる
        Using F As Form1 = ShowForm1(Sub(W)
                                         Title = W.Label1.Text
                                         W.AcceptButton.PerformClick()
                                     End Sub)
            Assert.Equal("DfClip Light", Title)
            Assert.Equal("DfClip Light", F.Text)
            Assert.Equal(3, F.StatusBar1.Panels.Count)
            Assert.Equal("全てのデータ", StaBar2.Text)
            Assert.StartsWith("全てのデータ" & vbCr & vbCr & "False" & vbCr & "False" & vbCr & "表の取り出し（上）" & vbTab, File.ReadAllText(Log))
            Assert.EndsWith("Nothing" & vbCr & "LOF", File.ReadAllText(Log))
        End Using
    End Sub

    <Fact>
    Sub LoadDrawing()
        Using F As Form1 = ShowForm1()
            Call Drop(F, WriteDxf("two.dxf", Txt("ABC", 250, 500), Txt("DE", 750, 250), Lin(0, 0, 1000, 0)))
            Assert.Equal("two.dxf", StaBar1.Text)
            Assert.Equal(2, F.ListView1.Items.Count)
            Assert.Equal({"ABC", "250", "500"}, F.ListView1.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text))
            Assert.Equal({"DE", "750", "250"}, F.ListView1.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text))
        End Using
    End Sub
End Class
