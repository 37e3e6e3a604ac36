Imports WindowsApplication9

Public Class StartTests
    <Fact>
    Sub Start()
        ' ShowForm1 deletes this file first, so the content checked below was written by this
        ' start.
        Dim Log As String = Application.StartupPath & "/Log.Dwl"
        Dim Title As String = ""
        'Enter で閉じる
        Using F As Form1 = ShowForm1(Sub(W)
                                         ' Label1 is read while Form5 is still open.
                                         Title = W.Label1.Text
                                         W.AcceptButton.PerformClick()
                                     End Sub)
            Assert.Equal("DfClip Light", Title)
            Assert.Equal("DfClip Light", F.Text)
            Assert.Equal(3, F.StatusBar1.Panels.Count)
            Assert.Equal("全てのデータ", StaBar2.Text)
            ' Defaults are written as Cr-separated fields: the filter name, an empty field, two
            ' "False" values, then the first preset with its Tab-separated fields.
            Assert.StartsWith("全てのデータ" & vbCr & vbCr & "False" & vbCr & "False" & vbCr & "表の取り出し（上）" & vbTab, File.ReadAllText(Log))
            Assert.EndsWith("Nothing" & vbCr & "LOF", File.ReadAllText(Log))
        End Using
    End Sub

    <Fact>
    Sub LoadDrawing()
        Using F As Form1 = ShowForm1()
            ' Two texts and one line; only the texts become rows.
            Call Drop(F, WriteDxf("two.dxf", Txt("ABC", 250, 500), Txt("DE", 750, 250), Lin(0, 0, 1000, 0)))
            Assert.Equal("two.dxf", StaBar1.Text)
            Assert.Equal(2, F.ListView1.Items.Count)
            ' Each row holds the text, x and y in the same downward scale as Txt, so DE, stored at
            ' y 750, lists as 250.
            Assert.Equal({"ABC", "250", "500"}, F.ListView1.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text))
            Assert.Equal({"DE", "750", "250"}, F.ListView1.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text))
            'ブロック (ハンドル 50) の挿入、属性、カンマ入りの文字、幅係数の省略
            Call Drop(F, WriteDxf("parts.dxf", "  0|BLOCK_RECORD|  5|50|100|AcDbBlockTableRecord|  2|B|102|{BLKREFS|102|}", "  0|TEXT|  5|51|330|50|100|AcDbText| 10|10.5| 20|20.5|  1|IN", "  0|INSERT|  5|60|100|AcDbBlockReference|  2|B| 10|200| 20|300", "  0|ATTRIB|  5|61|100|AcDbText| 10|1| 20|1|  1|V|100|AcDbAttribute|  2|T", Txt("A,B", 250, 500), "  0|TEXT|100|AcDbText| 10|100.5| 20|500.5| 40|10|  1|ABCD"))
            ' ATTRIB V is not listed. IN is listed at the INSERT point plus its block offset, 200
            ' + 10.5 and 1000 - (300 + 20.5), rounded to 210 and 680. ABCD, with height 10, is
            ' listed away from its insertion point, and the comma in "A,B" is kept.
            Assert.Equal({"A,B/250/500", "ABCD/120/495", "IN/210/680"}, F.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.Text & "/" & I.SubItems(1).Text & "/" & I.SubItems(2).Text))
            Call Drop(F, WriteDxf("lines.dxf", Enumerable.Range(0, 30002).Select(Function(I) Lin(0, I Mod 1000, 1000, I Mod 1000)).Concat({Txt("L", 1, 1)}).ToArray()))
            ' All 30002 lines are stored in XrLine, while the list holds only the one text.
            Assert.Equal(30002, ReadDfData.XrLine.Length)
            Assert.Equal(1, F.ListView1.Items.Count)
        End Using
    End Sub
End Class
