''' <summary>
''' Lets the user edit one tab-separated filter record, FilType(SettingData), as a ten-row table
''' with three columns: setting label, current value and description. Load splits the record into
''' ListView1. Clicking a row fills Label1 with help text and turns MenuItem1 to MenuItem10 into
''' that row's choices. Each menu click writes the chosen text into the value column and calls
''' Coment to refresh every description. When the form closes, the ten values are joined back into
''' the same record, and row index equals field index throughout.
''' </summary>
Public Class FrmChgSeg

    ''' <summary>
    ''' InitializeComponent runs right after the base constructor so the controls used by Load and
    ''' the handlers exist before they are filled.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds the table from the stored record: row i shows label Koumoku(i) and field i of the
    ''' record, with an empty description that Coment fills at the end. The record must split into
    ''' at least eleven tab fields, since fields 0 to 9 become values and field 10 is parsed as a
    ''' Boolean.
    ''' </summary>
    Private Sub FrmChgSeg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'UPGRADE_WARNING: オブジェクト ListView1.Columns にキーが存在するかどうかを決定するカスタム プロパティが必要である可能性があります。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="92AFC604-3710-4414-B596-657A00D8D02E"' をクリックしてください。
        With ListView1
            ' Clear drops both columns and items, so the columns are added again below and every
            ' load starts from an empty list.
            .Clear()                            'クリア
            .View = View.Details                'ビュー変更
            .FullRowSelect = True               '行クリック
            .GridLines = True                   'グリッド線表示
            '列
            With .Columns
                ' Column 0 holds the setting label, column 1 (SubItems(1)) the value that is
                ' edited and saved, and column 2 (SubItems(2)) the description written by Coment.
                .Add("設定項目", 150, HorizontalAlignment.Left)
                .Add("現設定", 100, HorizontalAlignment.Left)
                .Add("解説", 500, HorizontalAlignment.Left)
            End With

            ' The order of these ten labels fixes each setting's row index; Coment,
            ' ListView1_Click, MenuItem1_Click and the close handler all address rows by these
            ' positions, 0 to 9, so reordering them changes which record field each row edits.
            Dim Koumoku() As String = {"名称", "基準線", "リストタイプ", "空白セル", _
                                    "同じセル内の優先順位", "キーワードの処理", "同じセル内の区切", "改列", "改行", "出力先"}

            ' For example, a record "Name<Tab>下<Tab>横リスト<Tab>...<Tab>True" gives item(0) = "Name",
            ' item(1) = "下", item(2) = "横リスト" and item(10) = "True".
            Dim item() As String = Split(FilType(SettingData), vbTab)
            'アイテム追加
            For i As Integer = 0 To UBound(Koumoku)
                Dim items As New ListViewItem(Koumoku(i))
                .Items.Add(items)
                With items.SubItems
                    ' Field i goes to row i, so the value column mirrors record positions 0 to 9.
                    .Add(item(i))
                    ' Placeholder for the description column, overwritten when Coment runs.
                    .Add("")
                End With
                ' Every row gets the same Checked state, taken from field 10; CBool accepts text
                ' such as "True" or "False" and throws on text it cannot convert.
                items.Checked = CBool(item(10))
            Next

        End With

        ' Descriptions are filled only after all ten rows exist, because Coment reads rows 1 to 9
        ' and row 5's text also depends on row 1.
        Coment()
       
    End Sub

    ''' <summary>
    ''' Writes the edited values back into the record when the form closes, so every menu or input
    ''' choice made in this form is kept on close.
    ''' </summary>
    Private Sub FrmChgSeg_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        ' The record is split again rather than built from scratch, so field 10 and any later
        ' fields keep their stored text; the rows' Checked state is not read back.
        Dim item As String() = Split(FilType(SettingData), vbTab)
        Dim i As Integer = 0
        Do
            ' Only column 1 is copied; labels and descriptions are display text and never reach
            ' the record.
            item(i) = ListView1.Items.Item(i).SubItems(1).Text

            ' Loop Until i > 9 runs the body for i = 0 through 9, matching the ten rows built in
            ' Load.
            i += 1
        Loop Until i > 9
        ' Rebuilds the record by joining every field with tabs.
        ' For example, the fields A, B, ..., J, True become "A\tB\t...\tJ\tTrue".
        FilType(SettingData) = Join(item, vbTab)
    End Sub

    ''' <summary>
    ''' Recomputes the description column of all ten rows from their current values, so it is called
    ''' at the end of Load and after every menu choice. Values it does not recognise get the
    ''' "不正なデータです。" text rather than raising an error.
    ''' </summary>
    Private Sub Coment()
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            ' The name row has no description.
            .Items(0).SubItems(2).Text = ""

            'UPGRADE_WARNING: オブジェクト .Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            Select Case .Items(1).SubItems(1).Text
                ' These labels are the exact captions ListView1_Click gives the menu for row 1, so
                ' a caption and its Case label must match character for character.
                Case "上"
                    .Items(1).SubItems(2).Text = _
                    "キーワードの上にある表中のテキストを取り出します。"
                Case "下"
                    .Items(1).SubItems(2).Text = _
                    "キーワードの下にある表中のテキストを取り出します。"
                Case "左"
                    .Items(1).SubItems(2).Text = _
                    "キーワードの左にある表中のテキストを取り出します。"
                Case "右"
                    .Items(1).SubItems(2).Text = _
                    "キーワードの右にある表中のテキストを取り出します。"
                Case "上下"
                    .Items(1).SubItems(2).Text = _
                    "キーワードの上下の罫線に挟まれた１行のテキストを取り出します。"
                Case "左右"
                    .Items(1).SubItems(2).Text = _
                    "キーワードの左右の罫線に挟まれた１列のテキストを取り出します。"
                Case Else
                    .Items(1).SubItems(2).Text = _
                    "不正なデータです。"
            End Select

            'UPGRADE_WARNING: オブジェクト .Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            Select Case .Items(2).SubItems(1).Text
                ' Row 2 values match the three captions offered for リストタイプ.
                Case "横リスト"
                    .Items(2).SubItems(2).Text = _
                    "取り出したデータを横向きのリストとして並べ替えます。"
                Case "縦リスト"
                    .Items(2).SubItems(2).Text = _
                    "取り出したデータを縦向きのリストとして並べ替えます。"
                Case "表"
                    .Items(2).SubItems(2).Text = _
                    "取り出したデータを表として並べ替えます。"
                Case Else
                    .Items(2).SubItems(2).Text = _
                    "不正なデータです。"
            End Select


            'UPGRADE_WARNING: オブジェクト .Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            Select Case .Items(3).SubItems(1).Text
                ' Row 3 values match the two captions offered for 空白セル, which ListView1_Click
                ' lists in the order 認識, 無視.
                Case "無視"
                    .Items(3).SubItems(2).Text = _
                    "空白セルを無視します。"
                Case "認識"
                    .Items(3).SubItems(2).Text = _
                    "空白セルを空白として出力します。"
                Case Else
                    .Items(3).SubItems(2).Text = _
                    "不正なデータです。"
            End Select


            'UPGRADE_WARNING: オブジェクト .Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            Select Case .Items(4).SubItems(1).Text
                ' Row 4 values match the two captions offered for 同じセル内の優先順位.
                Case "横優先"
                    .Items(4).SubItems(2).Text = _
                    "同一セル内のデータを横優先で並べ替えます。"
                Case "縦優先"
                    .Items(4).SubItems(2).Text = _
                    "同一セル内のデータを縦優先で並べ替えます。"
                Case Else
                    .Items(4).SubItems(2).Text = _
                    "不正なデータです。"
            End Select


            'UPGRADE_WARNING: オブジェクト .Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            Select Case .Items(5).SubItems(1).Text
                ' Row 5's description also depends on row 1: for キーワード～終点, 基準線 values 下, 左右 and 上
                ' give the "below" text while 右, 上下 and 左 give the "right" text. For example 基準線 =
                ' 左右 with キーワード～終点 shows "キーワードより下にある表中のテキストを取り出します。".
                Case "始点～終点"
                    .Items(5).SubItems(2).Text = _
                    "キーワードに関係なく検出した罫線全てを使ってテキストの検出を行います。"
                Case "キーワード～終点"
                    'UPGRADE_WARNING: オブジェクト .Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                    Select Case .Items(1).SubItems(1).Text
                        Case "下", "左右", "上"
                            .Items(5).SubItems(2).Text = _
                            "キーワードより下にある表中のテキストを取り出します。"
                        Case "右", "上下", "左"
                            .Items(5).SubItems(2).Text = _
                            "キーワードより右にある表中のテキストを取り出します。"
                        Case Else
                            .Items(5).SubItems(2).Text = _
                            "不正なデータです。"
                    End Select
                ' Same split on row 1 as the case above, but yielding the "above" and "left"
                ' texts.
                Case "始点～キーワード"
                    'UPGRADE_WARNING: オブジェクト .Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                    Select Case .Items(1).SubItems(1).Text
                        Case "下", "左右", "上"
                            .Items(5).SubItems(2).Text = _
                            "キーワードより上にある表中のテキストを取り出します。"
                        Case "右", "上下", "左"
                            .Items(5).SubItems(2).Text = _
                            "キーワードより左にある表中のテキストを取り出します。"
                        Case Else
                            .Items(5).SubItems(2).Text = _
                            "不正なデータです。"
                    End Select
                Case Else
                    .Items(5).SubItems(2).Text = _
                    "不正なデータです。"
            End Select


            ' Rows 6, 7 and 8 share one set of delimiter values, matching the identical menus
            ' ListView1_Click builds for them.
            For i As Integer = 6 To 8
                'UPGRADE_WARNING: オブジェクト .Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                Select Case .Items(i).SubItems(1).Text
                    Case "なし"
                        .Items(i).SubItems(2).Text = _
                        "区切り文字を入れません。"
                    Case "半角スペース"
                        .Items(i).SubItems(2).Text = _
                        "半角スペースで区切ります。"
                    Case "Tab(Chr09)"
                        .Items(i).SubItems(2).Text = _
                        "タブで区切ります。エクセルの場合、右のセルに移動します。"
                    Case "CrLf(Chr0D0A)"
                        .Items(i).SubItems(2).Text = _
                        "改行コードで区切ります。テキストファイルの改行に有効です。"
                    Case "Cr(Chr0D)"
                        .Items(i).SubItems(2).Text = _
                        "改行コードで区切ります。エクセルの場合、下のセルに移動します。"
                    ' Any text other than the five named choices is treated as a custom delimiter
                    ' typed through MenuItem1's InputBox, so it gets the generic description
                    ' instead of the invalid-data text; an empty field from the record also lands
                    ' here.
                    Case Else
                        .Items(i).SubItems(2).Text = _
                        "同じセル内の文字間を任意の文字で区切ります。"
                End Select
            Next

            'UPGRADE_WARNING: オブジェクト .Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            Select Case .Items(9).SubItems(1).Text
                ' Only the exact text 画面出力 means screen output; any other value, normally a file
                ' path chosen in MenuItem1_Click, is described as saving to a file.
                Case "画面出力"
                    .Items(9).SubItems(2).Text = _
                    "メイン画面にデータを表示します。一つのファイルに対してのみ有効です。"
                Case Else
                    .Items(9).SubItems(2).Text = _
                    "ファイルがドラックされた時に、指定した保存先にデータを保存します。複数ファイルの同時処理が可能です。"
            End Select

        End With

    End Sub

    ''' <summary>
    ''' Turns the shared menu into the choice list for the clicked row: Label1 gets the help text
    ''' and MenuItem1 to MenuItem10 get visibility and captions. The captions are the values the
    ''' menu handlers store in column 1 and that Coment matches, so a caption change must be
    ''' mirrored in Coment's Case labels.
    ''' </summary>
    Private Sub ListView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.Click

        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        Select Case ListView1.SelectedItems.Item(0).Index
            ' MenuItem1's caption here is only a label, because MenuItem1_Click opens an InputBox
            ' for row 0 instead of storing the caption.
            Case 0  '名称
                Label1.Text = "フィルタの名称です。"
                MenuItem1.Visible = True
                MenuItem1.Text = "名称変更"
                MenuItem2.Visible = False
                MenuItem3.Visible = False
                MenuItem4.Visible = False
                MenuItem5.Visible = False
                MenuItem6.Visible = False
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False

            Case 1  '基準線
                Label1.Text = "キーワードに対し、取り出す表がどの方向にあるかを設定します。" & vbLf & _
                "表を全て取り出す場合場合は　上、下、右、左　のどれかを" & vbLf & _
                "一列のみ取り出す場合は　左右 を、一行のみ取り出す場合は 上下 を使います。"
                ' Six choices map to MenuItem1 to MenuItem6; the same strings drive row 1's
                ' description and the split of row 5's description in Coment.
                MenuItem1.Visible = True
                MenuItem1.Text = "上"
                MenuItem2.Visible = True
                MenuItem2.Text = "下"
                MenuItem3.Visible = True
                MenuItem3.Text = "左"
                MenuItem4.Visible = True
                MenuItem4.Text = "右"
                MenuItem5.Visible = True
                MenuItem5.Text = "上下"
                MenuItem6.Visible = True
                MenuItem6.Text = "左右"
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False

            Case 2  'リストタイプ
                Label1.Text = "取り出したデータの並べ方を設定します。" & vbLf & _
                "設定によりデータの並び方が変わります。"

                ' Three choices on MenuItem1 to MenuItem3, each stored verbatim by its handler.
                MenuItem1.Visible = True
                MenuItem1.Text = "横リスト"
                MenuItem2.Visible = True
                MenuItem2.Text = "縦リスト"
                MenuItem3.Visible = True
                MenuItem3.Text = "表"
                MenuItem4.Visible = False
                MenuItem5.Visible = False
                MenuItem6.Visible = False
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False

            Case 3  '空白セル
                Label1.Text = "空白のセルを無視するか　しないかの設定です。"

                ' Here 認識 is on MenuItem1 and 無視 on MenuItem2; order is free because each handler
                ' stores its own caption.
                MenuItem1.Visible = True
                MenuItem1.Text = "認識"
                MenuItem2.Visible = True
                MenuItem2.Text = "無視"
                MenuItem3.Visible = False
                MenuItem4.Visible = False
                MenuItem5.Visible = False
                MenuItem6.Visible = False
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False

            Case 4  '同じセル内の優先順位
                Label1.Text = "同一セル内に複数のテキストがあった場合の並べ替えの優先順位を設定します。"
                MenuItem1.Visible = True
                MenuItem1.Text = "横優先"
                MenuItem2.Visible = True
                MenuItem2.Text = "縦優先"
                MenuItem3.Visible = False
                MenuItem4.Visible = False
                MenuItem5.Visible = False
                MenuItem6.Visible = False
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False

            Case 5  'キーワード
                Label1.Text = "表中の検出開始点・終了点を設定します。" & vbLf & _
                "表題などのラベルを無視したい場合に用います。"
                ' These three strings must match row 5's Case labels in Coment exactly, including
                ' the ～ character.
                MenuItem1.Visible = True
                MenuItem1.Text = "始点～終点"
                MenuItem2.Visible = True
                MenuItem2.Text = "キーワード～終点"
                MenuItem3.Visible = True
                MenuItem3.Text = "始点～キーワード"
                MenuItem4.Visible = False
                MenuItem5.Visible = False
                MenuItem6.Visible = False
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False

            Case 6  '同じセル内の区切
                Label1.Text = "同一セル内のテキスト間の区切りとなる文字を設定します。"
                ' 任意の文字 on MenuItem1 is never stored, since MenuItem1_Click asks for the delimiter
                ' text instead; the other five captions are stored as they are.
                MenuItem1.Visible = True
                MenuItem1.Text = "任意の文字"
                MenuItem2.Visible = True
                MenuItem2.Text = "なし"
                MenuItem3.Visible = True
                MenuItem3.Text = "半角スペース"
                MenuItem4.Visible = True
                MenuItem4.Text = "Tab(Chr09)"
                MenuItem5.Visible = True
                MenuItem5.Text = "CrLf(Chr0D0A)"
                MenuItem6.Visible = True
                MenuItem6.Text = "Cr(Chr0D)"
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False

            Case 7  '改列
                Label1.Text = "列方向（横方向）のテキストの区切りとなる文字を設定します。" & vbLf & _
                "横リスト・縦リストの場合、この区切りが適用となります。"
                ' Same list as row 6, because MenuItem1_Click and Coment treat rows 6 to 8 alike.
                MenuItem1.Visible = True
                MenuItem1.Text = "任意の文字"
                MenuItem2.Visible = True
                MenuItem2.Text = "なし"
                MenuItem3.Visible = True
                MenuItem3.Text = "半角スペース"
                MenuItem4.Visible = True
                MenuItem4.Text = "Tab(Chr09)"
                MenuItem5.Visible = True
                MenuItem5.Text = "CrLf(Chr0D0A)"
                MenuItem6.Visible = True
                MenuItem6.Text = "Cr(Chr0D)"
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False

            Case 8  '改行
                Label1.Text = "行方向（縦方向）のテキストの区切りとなる文字を設定します。" & vbLf & _
                "横リスト・縦リストの場合は無視されます。"
                ' Same list again, for the same reason as rows 6 and 7.
                MenuItem1.Visible = True
                MenuItem1.Text = "任意の文字"
                MenuItem2.Visible = True
                MenuItem2.Text = "なし"
                MenuItem3.Visible = True
                MenuItem3.Text = "半角スペース"
                MenuItem4.Visible = True
                MenuItem4.Text = "Tab(Chr09)"
                MenuItem5.Visible = True
                MenuItem5.Text = "CrLf(Chr0D0A)"
                MenuItem6.Visible = True
                MenuItem6.Text = "Cr(Chr0D)"
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False

            Case 9  '出力先
                Label1.Text = "フィルタをかけた際のデータの出力方法を設定します。" & vbLf & _
                "ファイル保存の場合は、ファイルをドラックした時のみファイルが作成されます。"
                ' ファイル保存 on MenuItem1 opens a save dialog in MenuItem1_Click, while 画面出力 on
                ' MenuItem2 is stored directly.
                MenuItem1.Visible = True
                MenuItem1.Text = "ファイル保存"
                MenuItem2.Visible = True
                MenuItem2.Text = "画面出力"
                MenuItem3.Visible = False
                MenuItem4.Visible = False
                MenuItem5.Visible = False
                MenuItem6.Visible = False
                MenuItem7.Visible = False
                MenuItem8.Visible = False
                MenuItem9.Visible = False
                MenuItem10.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' MenuItem1 is the one menu entry whose action depends on the row: rows 0 and 6 to 8 prompt
    ''' for text, row 9 asks for a path, and rows 1 to 5 store the caption like the other menu
    ''' handlers.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim a As Integer
        Dim s As String
        ' A new dialog is made on each click, so no file name is carried over from an earlier
        ' choice.
        Dim flg As New SaveFileDialog

        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        a = ListView1.SelectedItems.Item(0).Index
        Select Case a
            Case 0  '名称
                'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                s = InputBox("名称を入力してください。", "名称変更", ListView1.Items.Item(a).SubItems(1).Text)
                ' InputBox returns an empty string on Cancel, so Cancel or an empty entry leaves
                ' the name unchanged and the name can never be cleared from here.
                If s <> "" Then
                    'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                    ListView1.Items.Item(a).SubItems(1).Text = s
                End If

            ' As with the name, Cancel or empty input keeps the old delimiter. なし stands for
            ' no delimiter.
            Case 6 To 8 '改列 改行 区切り文字
                'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                s = InputBox("区切り文字を入力してください。", "区切り文字変更", ListView1.Items.Item(a).SubItems(1).Text)
                'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                If s <> "" Then ListView1.Items.Item(a).SubItems(1).Text = s
            ' Row 9 stores either a file path or the fallback 画面出力, never the caption ファイル保存.
            Case 9  '出力先
                With flg
                    .Filter = "テキストファイル|*.txt|ＣＳＶファイル|*.csv"
                    .Title = "データのの保存"
                    ' The dialog result is not checked; only FileName decides the outcome.
                    .ShowDialog()
                    'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                    If .FileName = "" Then
                        ' No file name, for example after Cancel on a fresh dialog, falls back to
                        ' 画面出力, which Coment reads as screen output.
                        ListView1.Items.Item(a).SubItems(1).Text = "画面出力"
                    Else
                        ' The full path becomes the stored value, and Coment treats any text other
                        ' than 画面出力 as a save target.
                        ListView1.Items.Item(a).SubItems(1).Text = .FileName
                    End If
                End With

            ' Rows 1 to 5 store MenuItem1's caption as set in ListView1_Click, for example 上 for
            ' row 1 or 横リスト for row 2.
            Case Else
                'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                ListView1.Items.Item(a).SubItems(1).Text = MenuItem1.Text
        End Select

        ' Descriptions are refreshed after every change, because a change in row 1 also alters row
        ' 5's text.
        Coment()
    End Sub

    ''' <summary>
    ''' Stores MenuItem2's current caption in column 1 of the selected row; the handlers for
    ''' MenuItem3 to MenuItem10 follow the same pattern with their own captions, relying on
    ''' ListView1_Click having set the caption for that row.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        'UPGRADE_WARNING: オブジェクト ListView1.Items.Item() の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            ' For example, after clicking row 2 MenuItem2 reads 縦リスト, so this stores 縦リスト and
            ' Coment shows the vertical-list description.
            .Items.Item(.SelectedItems.Item(0).Index).SubItems(1).Text = MenuItem2.Text
        End With
        Coment()
    End Sub

    ''' <summary>
    ''' Caption is 左 for row 1, 表 for row 2, 始点～キーワード for row 5 and 半角スペース for rows 6 to 8.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        'UPGRADE_WARNING: オブジェクト ListView1.Items.Item() の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            .Items.Item(.SelectedItems.Item(0).Index).SubItems(1).Text = MenuItem3.Text
        End With
        Coment()
    End Sub

    ''' <summary>
    ''' Caption is 右 for row 1 and Tab(Chr09) for rows 6 to 8; the text Tab(Chr09) itself is what
    ''' gets stored.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        'UPGRADE_WARNING: オブジェクト ListView1.Items.Item() の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            .Items.Item(.SelectedItems.Item(0).Index).SubItems(1).Text = MenuItem4.Text
        End With
        Coment()
    End Sub

    ''' <summary>
    ''' Caption is 上下 for row 1 and CrLf(Chr0D0A) for rows 6 to 8.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        'UPGRADE_WARNING: オブジェクト ListView1.Items.Item() の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            .Items.Item(.SelectedItems.Item(0).Index).SubItems(1).Text = MenuItem5.Text
        End With
        Coment()
    End Sub

    ''' <summary>
    ''' Caption is 左右 for row 1 and Cr(Chr0D) for rows 6 to 8.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        'UPGRADE_WARNING: オブジェクト ListView1.Items.Item() の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            .Items.Item(.SelectedItems.Item(0).Index).SubItems(1).Text = MenuItem6.Text
        End With
        Coment()
    End Sub
    ''' <summary>
    ''' ListView1_Click hides MenuItem7 for every row and never gives it a caption.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        'UPGRADE_WARNING: オブジェクト ListView1.Items.Item() の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            .Items.Item(.SelectedItems.Item(0).Index).SubItems(1).Text = MenuItem7.Text
        End With
        Coment()
    End Sub

    ''' <summary>
    ''' ListView1_Click hides MenuItem8 for every row and never gives it a caption.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        'UPGRADE_WARNING: オブジェクト ListView1.Items.Item() の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            .Items.Item(.SelectedItems.Item(0).Index).SubItems(1).Text = MenuItem8.Text
        End With
        Coment()
    End Sub

    ''' <summary>
    ''' ListView1_Click hides MenuItem9 for every row and never gives it a caption.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        'UPGRADE_WARNING: オブジェクト ListView1.Items.Item() の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            .Items.Item(.SelectedItems.Item(0).Index).SubItems(1).Text = MenuItem9.Text
        End With
        Coment()
    End Sub

    ''' <summary>
    ''' ListView1_Click hides MenuItem10 for every row and never gives it a caption.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        'UPGRADE_WARNING: オブジェクト ListView1.Items.Item() の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.SelectedItems.Item().Index の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        'UPGRADE_WARNING: オブジェクト ListView1.Items の既定プロパティを解決できません。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        With ListView1
            .Items.Item(.SelectedItems.Item(0).Index).SubItems(1).Text = MenuItem10.Text
        End With
        Coment()
    End Sub

    ''' <summary>
    ''' Keeps the list sized to the form with fixed margins; for example, an 800 by 600 form gives a
    ''' 777 by 495 list.
    ''' </summary>
    Private Sub FrmChgSeg_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ListView1.Width = Me.Width - 23
        ListView1.Height = Me.Height - 105
    End Sub

End Class
