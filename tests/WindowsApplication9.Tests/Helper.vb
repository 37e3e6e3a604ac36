Imports System.Reflection
Imports WindowsApplication9

'フォームとメニューを共有するため順番に実行
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helper
    'テスト用の図面と出力の置き場
    Public ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "WindowsApplication9Test")

    'モーダルダイアログ (Title があればその題名のもの) が開いたら、ユーザーのように操作する
    Sub OnDialog(Of T As Form)(ByVal Act As Action(Of T), Optional ByVal Title As String = Nothing)
        ' A modal dialog blocks its caller, so the timer is armed before the call that opens one.
        ' Each 100 ms tick runs from the dialog's message loop and looks for a visible form of
        ' type T with the given title, if any. If no such form appears, the timer keeps ticking.
        Dim Tm As New Timer
        Tm.Interval = 100
        AddHandler Tm.Tick, Sub()
                                Dim W As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(D) D.Visible AndAlso (Title Is Nothing OrElse D.Text = Title))
                                If W IsNot Nothing Then
                                    ' Stopping before Act keeps the next tick from entering Act
                                    ' again while Act is still open or busy.
                                    Tm.Stop()
                                    Act(W)
                                End If
                            End Sub
        Tm.Start()
    End Sub

    'InputBox に入力して OK
    Sub Answer(ByVal Title As String, ByVal Value As String)
        ' Fills the first TextBox and presses AcceptButton. Call it before the click that opens
        ' the input box.
        Call OnDialog(Of Form)(Sub(W)
                                   W.Controls.OfType(Of TextBox)().First().Text = Value
                                   W.AcceptButton.PerformClick()
                               End Sub, Title)
    End Sub

    'ユーザーのクリック (Click イベント)
    Sub ClickOn(ByVal C As Control)
        ' OnClick is protected, so reflection raises Click as a user's click would. Changing a
        ' selection in code does not raise Click.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, New Object() {EventArgs.Empty})
    End Sub

    '起動 (Form5 は OK で閉じる)
    Function ShowForm1(Optional ByVal Act As Action(Of Form5) = Nothing) As Form1
        Dim F As New Form1
        '初回起動と同じ状態から
        File.Delete(Application.StartupPath & "/Log.Dwl")
        ' Armed before Show so it is already polling when Form5 opens. Without Act, the handler
        ' clicks Button1, which closes Form5.
        Call OnDialog(Of Form5)(If(Act, Sub(W) W.Button1.PerformClick()))
        F.Show()
        Return F
    End Function

    'ファイルを ListView1 にドロップ
    Sub Drop(ByVal F As Form1, ByVal ParamArray Paths() As String)
        ' OnDragDrop is protected. Invoking it with a FileDrop DataObject reaches ListView1's drop
        ' handling as a real drop at 0, 0 with Copy effect would.
        Dim M As MethodInfo = GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance)
        M.Invoke(F.ListView1, New Object() {New DragEventArgs(New DataObject(DataFormats.FileDrop, Paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    '図面のテキストと線 (位置は 0-1000 の格子、縦は下向き)
    Function Txt(ByVal s As String, ByVal x As Integer, ByVal y As Integer) As String
        ' Callers give y measured downward, so code 20 gets 1000 - y. For example, Txt("K", 300,
        ' 100) writes 900.
        Return "  0|TEXT|100|AcDbText| 10|" & x & "| 20|" & (1000 - y) & "|  1|" & s
    End Function

    ''' <summary>
    ''' Codes 10/20 hold the start and 11/21 the end, both flipped the same way as in Txt.
    ''' </summary>
    Function Lin(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As String
        Return "  0|LINE|100|AcDbLine| 10|" & x1 & "| 20|" & (1000 - y1) & "| 11|" & x2 & "| 21|" & (1000 - y2)
    End Function

    '図面を書く ($EXTMAX 1000,1000)
    Function WriteDxf(ByVal Name As String, ByVal ParamArray Ents() As String) As String
        '区切りは Windows と同じ \ (MONO_IOMAP=all)
        Dim P As String = Dir & "\" & Name
        ' Every "|" later becomes CRLF, giving one group code or value per line. A text containing
        ' "|" would therefore be split.
        Dim S As String = "  0|SECTION|  2|HEADER|  9|$EXTMAX| 10|1000.0| 20|1000.0|  0|ENDSEC|  0|SECTION|  2|ENTITIES|" & String.Join("|", Ents) & "|  0|ENDSEC|  0|EOF|"
        Directory.CreateDirectory(Dir)
        File.WriteAllText(Path.Combine(Dir, Name), S.Replace("|", vbCrLf))
        Return P
    End Function

    '3x3 の表 (右下のセルは空白) と、表の四方のキーワード
    Function TableDxf(ByVal Name As String) As String
        Dim E As New List(Of String)
        Dim i As Integer
        For i = 0 To 3
            ' With i from 0 to 3, this draws horizontals at y 250, 375, 500 and 625 from x 125 to
            ' 875, and verticals at x 125, 375, 625 and 875. That gives cells 250 wide and 125
            ' high.
            E.Add(Lin(125, 250 + i * 125, 875, 250 + i * 125))
            E.Add(Lin(125 + i * 250, 250, 125 + i * 250, 625))
        Next
        ' SHITA is above the table, UE below it, MIGI to its left and HIDARI to its right.
        E.AddRange({Txt("SHITA", 250, 125), Txt("UE", 500, 750), Txt("MIGI", 60, 425), Txt("HIDARI", 940, 425)})
        E.AddRange({Txt("H1", 250, 300), Txt("H2", 500, 300), Txt("H3", 750, 300)})
        E.AddRange({Txt("A1", 250, 425), Txt("A2", 500, 425), Txt("A3", 750, 425)})
        E.AddRange({Txt("B1", 250, 550), Txt("B2", 500, 550)})
        Return WriteDxf(Name, E.ToArray())
    End Function

    'プリセットの１項目を変えたもの
    Function Preset(ByVal No As Integer, ByVal Fld As Integer, ByVal Value As String) As String
        ' Split makes a new array, so FilType(No) is unchanged. Fld must be a valid field index,
        ' or the assignment throws.
        Dim P() As String = Split(FilType(No), vbTab)
        P(Fld) = Value
        Return Join(P, vbTab)
    End Function

    '区切文字リストの行: 区切文字=値,値
    Function Rows(ByVal F As Form1) As String
        ' Each item becomes its Text, "=", then its other subitems joined by commas, for example
        ' "Tab(Chr09)=H1". Items are joined with "|".
        Return String.Join("|", F.ListView1.Items.Cast(Of ListViewItem)().Select(Function(I) I.Text & "=" & String.Join(",", I.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Select(Function(S) S.Text))))
    End Function
End Module
