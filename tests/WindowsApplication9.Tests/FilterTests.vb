Imports WindowsApplication9

'フィルタをかける (LineFilter)。Light では無効なので、メニューの先のコードを直接呼ぶ
Public Class FilterTests
    ''' <summary>
    ''' Expected rows for the whole 3x3 table in reading order. A Tab item follows each cell inside
    ''' a row and a Cr item ends a row, while the blank bottom-right cell is the last item and
    ''' carries the end marker with an empty value.
    ''' </summary>
    Const Table As String = "Tab(Chr09)=H1|Tab(Chr09)=H2|Cr(Chr0D)=H3|Tab(Chr09)=A1|Tab(Chr09)=A2|Cr(Chr0D)=A3|Tab(Chr09)=B1|Tab(Chr09)=B2|終点="

    ''' <summary>
    ''' LineFilter takes no arguments, so the keyword in Stabar3 and the filter in NowFilter must
    ''' both be set before it runs. The result is the list as flattened by Rows.
    ''' </summary>
    Function Apply(ByVal F As Form1, ByVal Filt As String, ByVal Key As String) As String
        Stabar3.Text = Key
        NowFilter = Filt
        Call F.LineFilter()
        Return Rows(F)
    End Function

    <Fact>
    Sub TableBelowKeywordIsSavedAsLines()
        Dim Out As String = Path.Combine(Dir, "table.txt")
        Using F As Form1 = ShowForm1()
            Call Drop(F, TableDxf("table.dxf"))
            ' SHITA sits above the table at y 125, and preset 1 finds the table under it.
            Call Apply(F, FilType(1), "SHITA")
            Assert.Equal("区切文字", F.ListView1.Columns(0).Text)
            Call F.MakeFile(Out, 2, "table.dxf")
            ' The saved block starts with the bracketed drawing name, and each cell is followed by
            ' its own separator. The blank last cell therefore leaves "B2", a Tab, nothing, and
            ' then the closing Cr.
            Assert.Equal("[ table.dxf ]" & vbCr & "H1" & vbTab & "H2" & vbTab & "H3" & vbCr & "A1" & vbTab & "A2" & vbTab & "A3" & vbCr & "B1" & vbTab & "B2" & vbTab & vbCr, File.ReadAllText(Out))
        End Using
    End Sub

    <Fact>
    Sub EachTablePresetFindsTheTableOnItsSide()
        Using F As Form1 = ShowForm1()
            Call Drop(F, TableDxf("table.dxf"))
            ' UE lies below the table, MIGI to its left and HIDARI to its right, yet each matching
            ' preset returns the same nine items.
            Assert.Equal(Table, Apply(F, FilType(0), "UE"))
            Assert.Equal(Table, Apply(F, FilType(2), "MIGI"))
            Assert.Equal(Table, Apply(F, FilType(3), "HIDARI"))
            '反対側には表がない
            Assert.Equal("", Apply(F, FilType(0), "SHITA"))
        End Using
    End Sub

    <Fact>
    Sub RowAndColumnOfTheKeyword()
        Using F As Form1 = ShowForm1()
            Call Drop(F, TableDxf("table.dxf"))
            ' Preset 5 takes the keyword's row joined with Tabs (A1, A2, A3), with the keyword's
            ' own cell included.
            Assert.Equal("Tab(Chr09)=A1|Tab(Chr09)=A2|終点=A3", Apply(F, FilType(5), "A2"))
            ' Preset 4 takes the keyword's column joined with Crs (H2, A2, B2).
            Assert.Equal("Cr(Chr0D)=H2|Cr(Chr0D)=A2|終点=B2", Apply(F, FilType(4), "A2"))
        End Using
    End Sub

    <Fact>
    Sub KeywordPartLimitsRowsAndColumns()
        Using F As Form1 = ShowForm1()
            Call Drop(F, TableDxf("table.dxf"))
            ' Field 5 limits the output to one side of the keyword and leaves the keyword's own
            ' part out. From H2 with preset 1, the header row is dropped, and rows A and B remain,
            ' blank cell included.
            Assert.Equal("Tab(Chr09)=A1|Tab(Chr09)=A2|Cr(Chr0D)=A3|Tab(Chr09)=B1|Tab(Chr09)=B2|終点=", Apply(F, Preset(1, 5, "キーワード～終点"), "H2"))
            ' On the column preset, only cells above B2 remain, so B2 itself is excluded.
            Assert.Equal("Cr(Chr0D)=H2|終点=A2", Apply(F, Preset(4, 5, "始点～キーワード"), "B2"))
            ' On the row preset, keyword A1 leaves only A2 and A3.
            Assert.Equal("Tab(Chr09)=A2|終点=A3", Apply(F, Preset(5, 5, "キーワード～終点"), "A1"))
        End Using
    End Sub

    <Fact>
    Sub BlankCellsIgnoredOrKept()
        Using F As Form1 = ShowForm1()
            Call Drop(F, TableDxf("table.dxf"))
            ' Field 3 decides the blank cell. One setting gives 8 of the 9 cells, and the other
            ' keeps it as a ninth item.
            Apply(F, Preset(1, 3, "無視"), "SHITA")
            Assert.Equal(8, F.ListView1.Items.Count)
            Apply(F, Preset(1, 3, "認識"), "SHITA")
            Assert.Equal(9, F.ListView1.Items.Count)
        End Using
    End Sub

    <Fact>
    Sub VerticalListGoesColumnByColumn()
        Using F As Form1 = ShowForm1()
            Call Drop(F, TableDxf("table.dxf"))
            ' Reading goes down each column, left to right, with a Tab after every cell but the
            ' last.
            Assert.Equal("Tab(Chr09)=H1|Tab(Chr09)=A1|Tab(Chr09)=B1|Tab(Chr09)=H2|Tab(Chr09)=A2|Tab(Chr09)=B2|Tab(Chr09)=H3|Tab(Chr09)=A3|終点=", Apply(F, Preset(1, 2, "縦リスト"), "SHITA"))
        End Using
    End Sub

    <Fact>
    Sub EmptyOrUnknownKeywordGivesNoRows()
        Using F As Form1 = ShowForm1()
            Call Drop(F, TableDxf("table.dxf"))
            ' An empty keyword matches nothing, but the list still switches to the separator
            ' column layout.
            Assert.Equal("", Apply(F, FilType(1), ""))
            Assert.Equal("区切文字", F.ListView1.Columns(0).Text)
            Assert.Equal("", Apply(F, FilType(1), "ZZZ"))
        End Using
    End Sub

    <Fact>
    Sub TextsInOneCellFollowThePriority()
        Using F As Form1 = ShowForm1()
            '罫線の端が１離れていてもつながる
            Call Drop(F, WriteDxf("cell.dxf", Lin(100, 200, 500, 200), Lin(100, 401, 500, 401), Lin(99, 201, 99, 400), Lin(501, 201, 501, 400), Txt("K", 300, 100), Txt("P", 300, 280), Txt("Q", 200, 320)))
            ' K lies above the cell. P at (300, 280) and Q at (200, 320) share the cell and form
            ' one item. Horizontal priority orders by x, so Q comes first, while vertical priority
            ' orders by y, so P comes first.
            Assert.Equal("終点=Q,P", Apply(F, Preset(1, 4, "横優先"), "K"))
            Assert.Equal("終点=P,Q", Apply(F, Preset(1, 4, "縦優先"), "K"))
        End Using
    End Sub

    <Fact>
    Sub SingleKeywordTakesOnlyItsOwnText()
        Using F As Form1 = ShowForm1()
            Call Drop(F, WriteDxf("two.dxf", Lin(0, 100, 1000, 100), Lin(0, 500, 1000, 500), Lin(0, 900, 1000, 900), Lin(0, 100, 0, 900), Lin(500, 100, 500, 900), Lin(1000, 100, 1000, 900), Txt("K", 250, 250), Txt("K", 750, 250), Txt("L", 250, 700), Txt("R", 750, 700)))
            ' The drawing is a 2x2 table with K in both top cells. A plain keyword matches both,
            ' giving each K's column: K, L, then K, R.
            Assert.Equal("Cr(Chr0D)=K|Cr(Chr0D)=L|Cr(Chr0D)=K|終点=R", Apply(F, FilType(4), "K"))
            ' The Text/Xr/Yr form names a single text and its position, here the K at 750, 250, so
            ' only the right column comes out.
            Assert.Equal("Cr(Chr0D)=K|終点=R", Apply(F, FilType(4), "Text:" & vbCr & "K" & vbCr & "Xr:" & vbCr & "750" & vbCr & "Yr:" & vbCr & "250" & vbCr))
        End Using
    End Sub

    <Fact>
    Sub DroppingFilesAppendsEachToTheOutputFile()
        Dim Out As String = Path.Combine(Dir, "out.txt")
        Dim Block As String = "H1" & vbTab & "H2" & vbTab & "H3" & vbCr & "A1" & vbTab & "A2" & vbTab & "A3" & vbCr & "B1" & vbTab & "B2" & vbTab & vbCr
        ' Each dropped file is appended to the output, so the output starts from nothing.
        File.Delete(Out)
        Using F As Form1 = ShowForm1()
            Stabar3.Text = "SHITA"
            ' Field 9 of preset 1 holds the output path. With it set, a drop filters and saves
            ' without any LineFilter or MakeFile call.
            NowFilter = Preset(1, 9, Out)
            Call Drop(F, TableDxf("a.dxf"), TableDxf("b.dxf"))
            ' The same block is written for each drawing under its own bracketed name, in drop
            ' order.
            Assert.Equal("[ a.dxf ]" & vbCr & Block & "[ b.dxf ]" & vbCr & Block, File.ReadAllText(Out))
        End Using
    End Sub
End Class
