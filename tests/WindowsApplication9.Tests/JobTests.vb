Imports WindowsApplication9

Public Class JobTests
    ''' <summary>
    ''' Item texts only, comma-joined in list order.
    ''' </summary>
    Function Texts(ByVal F As Form1) As String
        Return String.Join(",", F.ListView1.Items.Cast(Of ListViewItem)().Select(Function(I) I.Text))
    End Function

    Sub SelectRows(ByVal F As Form1, ByVal ParamArray Rows() As Integer)
        For Each I As ListViewItem In F.ListView1.Items
            ' Every row is assigned, so rows not named lose any earlier selection.
            I.Selected = Rows.Contains(I.Index)
        Next
    End Sub

    Function Drawing(ByVal F As Form1, ByVal ParamArray Names() As String) As Form1
        ' Each name is placed at x = 100 + 100 times its index and y 500, so three names sit at x
        ' 100, 200 and 300. F is returned so calls can be chained.
        Call Drop(F, WriteDxf("texts.dxf", Names.Select(Function(N, I) Txt(N, 100 + I * 100, 500)).ToArray()))
        Return F
    End Function

    <Fact>
    Sub CopyAll()
        Using F As Form1 = Drawing(ShowForm1(), "ABC", "DE", "XA")
            ' Copy-all joins every text with CRLF and adds no trailing break.
            F.DataAllCopy.PerformClick()
            Assert.Equal("ABC" & vbCrLf & "DE" & vbCrLf & "XA", Clipboard.GetText())
            '区切文字のリストはプリセットの区切文字で
            Call Drop(F, TableDxf("table.dxf"))
            Stabar3.Text = "SHITA"
            NowFilter = FilType(1)
            Call F.LineFilter()
            F.DataAllCopy.PerformClick()
            ' After filtering, copy-all uses each item's separator instead: a Tab inside a row and
            ' a Cr between rows. The blank last cell leaves a trailing Tab with nothing after it.
            Assert.Equal("H1" & vbTab & "H2" & vbTab & "H3" & vbCr & "A1" & vbTab & "A2" & vbTab & "A3" & vbCr & "B1" & vbTab & "B2" & vbTab, Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Sub CopySelected()
        Using F As Form1 = Drawing(ShowForm1(), "ABC", "DE", "XA")
            Call SelectRows(F, 0, 2)
            ' Rows 0 and 2 are ABC and XA.
            F.DataCopy.PerformClick()
            Assert.Equal("ABC" & vbCrLf & "XA", Clipboard.GetText())
            Call Drop(F, TableDxf("table.dxf"))
            Stabar3.Text = "SHITA"
            NowFilter = FilType(1)
            Call F.LineFilter()
            Call SelectRows(F, 0, 2)
            ' H1 carries a Tab and H3 a Cr, yet the selection is joined by one Cr, so copying a
            ' selection ignores each item's own separator.
            F.DataCopy.PerformClick()
            Assert.Equal("H1" & vbCr & "H3", Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Sub SaveOverwrites()
        Dim Out As String = Path.Combine(Dir, "save.txt")
        Using F As Form1 = Drawing(ShowForm1(), "ABC", "DE")
            ' Only the second block remains, so MakeFile replaces the file rather than appending.
            ' Unfiltered texts each end with CRLF.
            Call F.MakeFile(Out, 2, "first")
            Call F.MakeFile(Out, 2, "texts.dxf")
            Assert.Equal("[ texts.dxf ]" & vbCrLf & "ABC" & vbCrLf & "DE" & vbCrLf, File.ReadAllText(Out))
        End Using
    End Sub

    <Fact>
    Sub SearchAndHistory()
        Using F As Form1 = Drawing(ShowForm1(), "ABC", "DE", "XA")
            ' Searching "A" keeps texts containing A, which are ABC and XA.
            Call F.ReLog("A")
            Assert.Equal("ABC,XA", Texts(F))
            ' DE has no A, so each search runs over the whole drawing, not over the previous
            ' result.
            Call F.ReLog("E")
            Assert.Equal("DE", Texts(F))
            ' The newest search comes first, and unused slots hold the text "Nothing".
            Assert.Equal({"E", "A", "Nothing"}, KenLog.Take(3).Select(Function(M) M.Text))
            '履歴の２番目で再検索
            F.Log2.PerformClick()
            ' The chosen entry moves to the front instead of being added again, giving A, E,
            ' Nothing.
            Assert.Equal("ABC,XA", Texts(F))
            Assert.Equal({"A", "E", "Nothing"}, KenLog.Take(3).Select(Function(M) M.Text))
            ' All ten KenLog slots stay non-empty.
            Assert.Equal(10, KenLog.Count(Function(M) M.Text <> ""))
            '初期値 Nothing の履歴で再検索、該当なしは空のリスト
            F.Log3.PerformClick()
            ' "Nothing" is searched as ordinary text, and since no drawing text contains it, the
            ' list empties.
            Assert.Equal("", Texts(F))
            ' The third entry moves to the front: Nothing, A, E.
            Assert.Equal({"Nothing", "A", "E"}, KenLog.Take(3).Select(Function(M) M.Text))
            '空の検索 (キャンセル) は何もしない
            Call Answer("検索", "")
            ' Answer is armed before LogNew because the input box is modal. KenLog(0) keeping
            ' "Nothing" shows that no entry was added.
            F.LogNew.PerformClick()
            Assert.Equal("Nothing", KenLog(0).Text)
        End Using
    End Sub

    <Fact>
    Sub AddExclusions()
        ' The rows are 0 AB, 1 ABC, 2 X, 3 X, 4 Y and 5 Z.
        Using F As Form1 = Drawing(ShowForm1(), "AB", "ABC", "X", "X", "Y", "Z")
            Call SelectRows(F, 2, 3, 4)
            F.AllAdd.PerformClick()
            Call SelectRows(F, 2, 3, 4)
            F.AllAdd.PerformClick()
            ' Adding X, X, Y twice stores X and Y once each, so duplicates within a selection and
            ' against stored entries are skipped. New entries get 完全一致 and True.
            Assert.Equal({"X" & vbTab & "Chack:" & vbTab & "完全一致" & vbTab & "True", "Y" & vbTab & "Chack:" & vbTab & "完全一致" & vbTab & "True"}, ReigaiData)
            ' With FilAll off, adding exclusions leaves the list unchanged.
            Assert.Equal("AB,ABC,X,X,Y,Z", Texts(F))
            FilAll = True
            Call SelectRows(F, 4)
            F.AllAdd.PerformClick()
            ' Y is already stored, so the count stays 2. With FilAll on, every listed text equal
            ' to X or Y is removed.
            Assert.Equal("AB,ABC,Z", Texts(F))
            Assert.Equal(2, ReigaiData.Length)
            FilBub = True
            Call SelectRows(F, 0)
            F.BubAdd.PerformClick()
            ' With FilBub on, every text containing AB is removed, ABC included, which leaves only
            ' Z.
            Assert.Equal("Z", Texts(F))
            Assert.Equal("AB" & vbTab & "Chack:" & vbTab & "部分一致" & vbTab & "True", ReigaiData(2))
            '他の項目の一部になる項目も残る
            ReigaiData = {}
            ' A new drop replaces the list with AB and XAB.
            Call SelectRows(Drawing(F, "AB", "XAB"), 0, 1)
            F.AllAdd.PerformClick()
            ' Both are stored even though AB is part of XAB.
            Assert.Equal(2, ReigaiData.Length)
        End Using
    End Sub

    <Fact>
    Sub EditExclusions()
        Dim Shown As String = ""
        Using F As Form1 = Drawing(ShowForm1(), "AB", "ABC", "X", "YY")
            ReigaiData = {"AB" & vbTab & "Chack:" & vbTab & "完全一致" & vbTab & "True", "X" & vbTab & "Chack:" & vbTab & "部分一致" & vbTab & "False"}
            ' Form2 opens from the Reigai click, so the handler must be armed before that click.
            Call OnDialog(Of Form2)(Sub(W)
                                        With W.ListView1
                                            ' Each row shows the text, the second field and the
                                            ' fourth field as its check state.
                                            Shown = String.Join(",", .Items.Cast(Of ListViewItem)().Select(Function(I) I.Text & "/" & I.SubItems(1).Text & "/" & I.Checked))
                                            .Items(1).Selected = True
                                            W.DelItem.PerformClick()
                                            ' The add-item input box is modal too, so its answer
                                            ' is armed before AddItem.
                                            Call Answer("フィルタの追加", "Y")
                                            W.AddItem.PerformClick()
                                            ' After deleting X, the new Y is at index 1. Bub gives
                                            ' it 部分一致, and All keeps AB as 完全一致.
                                            .Items(1).Selected = True
                                            W.Bub.PerformClick()
                                            .Items(1).Selected = False
                                            .Items(0).Selected = True
                                            W.All.PerformClick()
                                        End With
                                        W.CheckBox1.Checked = True
                                        W.CheckBox2.Checked = True
                                        W.Button1.PerformClick()
                                    End Sub)
            F.Reigai.PerformClick()
            Assert.True(F.Enabled)
            Assert.Equal("AB/完全一致/True,X/部分一致/False", Shown)
            ' X is gone, and Y was added as 部分一致 and checked.
            Assert.Equal({"AB" & vbTab & "Chack:" & vbTab & "完全一致" & vbTab & "True", "Y" & vbTab & "Chack:" & vbTab & "部分一致" & vbTab & "True"}, ReigaiData)
            ' CheckBox1 and CheckBox2 set FilAll and FilBub.
            Assert.True(FilAll And FilBub)
            ' From AB, ABC, X and YY, AB matches exactly and YY contains Y. ABC survives because
            ' AB needs an exact match.
            Assert.Equal("ABC,X", Texts(F))
            Assert.True(F.Visible)
        End Using
    End Sub

    <Fact>
    Sub KeepOnTop()
        Using F As Form1 = ShowForm1()
            ' Each click flips TopMost and swaps the menu text between the two labels.
            F.MenuItem9.PerformClick()
            Assert.True(F.TopMost)
            Assert.Equal("優先表示OFF", F.MenuItem9.Text)
            F.MenuItem9.PerformClick()
            Assert.False(F.TopMost)
            Assert.Equal("優先表示ON", F.MenuItem9.Text)
        End Using
    End Sub

    <Fact>
    Sub SettingsKept()
        ' Same layout as the value SingleKey stores: the text, then its X and Y, each line ended
        ' by Cr.
        Dim Key As String = "Text:" & vbCr & "K" & vbCr & "Xr:" & vbCr & "1" & vbCr & "Yr:" & vbCr & "2" & vbCr
        Dim Rei() As String = {"AB" & vbTab & "Chack:" & vbTab & "完全一致" & vbTab & "True", "X" & vbTab & "Chack:" & vbTab & "部分一致" & vbTab & "False"}
        Using F As Form1 = ShowForm1()
            Dim Types() As String = FilType.ToArray()
            ' Field 10 controls whether a preset's menu item is shown. Preset 0 is turned off and
            ' preset 9 on, which is checked later through Filtr.
            Types(0) = Preset(0, 10, "False")
            Types(9) = Preset(9, 10, "True")
            NowFilter = Types(2)
            Stabar3.Text = Key
            FilAll = True
            FilBub = True
            ' CopyTo fills the existing FilType array rather than replacing it.
            Types.CopyTo(FilType, 0)
            KeyLog(0).Text = "K1"
            KenLog(9).Text = "S10"
            ReigaiData = Rei
            Call SaveLogData()

            ' Each saved value is overwritten, so the asserts after ReadLogData pass only if it
            ' restores them from Log.Dwl.
            NowFilter = ""
            Stabar3.Text = ""
            FilAll = False
            FilBub = False
            ' Copying preset 1 over preset 0 makes the comparison with Types detect whether preset
            ' 0 came back.
            FilType(0) = FilType(1)
            KeyLog(0).Text = ""
            KenLog(9).Text = ""
            ReigaiData = {}
            Call ReadLogData()
            Assert.Equal(Types(2), NowFilter)
            Assert.Equal(Key, Stabar3.Text)
            Assert.True(FilAll And FilBub)
            Assert.Equal(Types, FilType)
            Assert.False(Filtr(0).Visible)
            Assert.True(Filtr(9).Visible)
            Assert.Equal("K1", KeyLog(0).Text)
            Assert.Equal("S10", KenLog(9).Text)
            Assert.Equal(Rei, ReigaiData)

            '途中で切れたログは既定値で書き直す
            Dim Log As String = Application.StartupPath & "/Log.Dwl"
            ' Keeping only the first 40 characters cuts the log short. ReadLogData then resets to
            ' defaults and rewrites the full file.
            File.WriteAllText(Log, File.ReadAllText(Log).Substring(0, 40))
            Call ReadLogData()
            Assert.Equal("全てのデータ", NowFilter)
            Assert.False(FilAll)
            ' The default preset 0 has field 10 set to "True", unlike the "False" saved above.
            Assert.Equal(Preset(0, 10, "True"), FilType(0))
            Assert.EndsWith("Nothing" & vbCr & "LOF", File.ReadAllText(Log))
        End Using
    End Sub

    <Fact>
    Sub EditionIsLightWithoutAKnownKey()
        Dim Key As String = Application.StartupPath & "/keyword.dwl"
        ' An unrecognized key file gives the Light edition.
        File.WriteAllText(Key, "unknown" & vbCrLf)
        Using F As Form1 = ShowForm1()
            Assert.Equal("Light", Version)
            Assert.Equal("DfClip Light", F.Text)
            ' Or is true if any of the four is enabled, so all must be disabled.
            Assert.False(F.Syousai.Enabled Or F.MenuItem1.Enabled Or F.MenuItem2.Enabled Or F.MenuItem3.Enabled)
        End Using
        File.Delete(Key)
        ' Clearing Version first shows that ReadVersion sets it.
        Version = ""
        Call ReadVersion()
        Assert.Equal("Light", Version)
        ' With no key file, ReadVersion leaves an empty one behind. FileInfo.Length would throw if
        ' the file were missing.
        Assert.Equal(0, New FileInfo(Key).Length)
        Version = ""
        ' The now-empty key file still gives Light.
        Call ReadVersion()
        Assert.Equal("Light", Version)
    End Sub

    <Fact>
    Sub SetKeyword()
        Using F As Form1 = Drawing(ShowForm1(), "ABC", "DE")
            Call SelectRows(F, 1)
            ' DE is set first and ABC second, so the history reads ABC, DE.
            F.AllKey.PerformClick()
            Call SelectRows(F, 0)
            F.AllKey.PerformClick()
            ' Key2 reuses the second entry, DE, sets it as the keyword and moves it to the front.
            F.Key2.PerformClick()
            Assert.Equal("DE", Stabar3.Text)
            Assert.Equal({"DE", "ABC", "Nothing"}, KeyLog.Take(3).Select(Function(M) M.Text))
            ' Two real entries leave eight of the ten slots as "Nothing".
            Assert.Equal(8, KeyLog.Count(Function(M) M.Text = "Nothing"))
            ' Row 0 (ABC) is still selected, and its listed x 100 and y 500 go into the value.
            F.SingleKey.PerformClick()
            Assert.Equal("Text:" & vbCr & "ABC" & vbCr & "Xr:" & vbCr & "100" & vbCr & "Yr:" & vbCr & "500" & vbCr, Stabar3.Text)
            '初期値 Nothing の過去キーワード
            F.Key3.PerformClick()
            ' The order Nothing, DE, ABC shows that SingleKey added nothing to KeyLog.
            Assert.Equal({"Nothing", "DE", "ABC"}, KeyLog.Take(3).Select(Function(M) M.Text))
        End Using
    End Sub

    <Fact>
    Sub EditPresets()
        Dim Shown As String = ""
        Dim Note As String = ""
        Using F As Form1 = ShowForm1()
            ' Form3 opens from Syousai, so the handler is armed first. It records each preset's
            ' name and check state, unchecks preset 0 and closes.
            Call OnDialog(Of Form3)(Sub(W)
                                        Shown = String.Join(",", W.ListView1.Items.Cast(Of ListViewItem)().Select(Function(I) I.Text & "/" & I.Checked))
                                        W.ListView1.Items(0).Checked = False
                                        W.Close()
                                    End Sub)
            F.Syousai.PerformClick()
            Assert.StartsWith("表の取り出し（上）/True,表の取り出し（下）/True,", Shown)
            Assert.EndsWith(",設定１０/False", Shown)
            ' Unchecking preset 0 hides Filter1, while Filter2 stays visible.
            Assert.False(F.Filter1.Visible)
            Assert.True(F.Filter2.Visible)

            ' Set to 1 here, and it is FilType(1) that the edit below changes.
            SettingData = 1
            Call OnDialog(Of FrmChgSeg)(Sub(W)
                                            W.ListView1.Items(1).Selected = True
                                            ' Selecting an item raises no Click, so ClickOn raises
                                            ' it before MenuItem5 is used.
                                            Call ClickOn(W.ListView1)
                                            W.MenuItem5.PerformClick()
                                            Note = W.ListView1.Items(1).SubItems(2).Text
                                            W.Close()
                                        End Sub)
            Dim C As New FrmChgSeg
            ' C is shown modally and closed by the handler armed above.
            C.ShowDialog()
            Assert.Equal("キーワードの上下の罫線に挟まれた１行のテキストを取り出します。", Note)
            ' Field 1 holds the chosen value, and the preset keeps all 11 fields.
            Assert.Equal("上下", Split(FilType(1), vbTab)(1))
            Assert.Equal(11, Split(FilType(1), vbTab).Length)
        End Using
    End Sub
End Class
