''' <summary>
''' Main window that reads dropped files of positioned text records, lists them, and cuts them into
''' table cells around a keyword, using the ruling lines that ReadData returns with the records. A
''' drop fills OlnalData. LineFilter or DrowData then turn the shared FiltData into ListView rows.
''' The text of the first column header tells the copy, save and keyword handlers which layout is
''' shown: "区切文字" for cells, or the plain three-column set. A filter is one tab-separated string in
''' NowFilter: a full one has eleven fields, which set the name, reference line, cell order,
''' empty-cell rule, text order, keyword range, separators (fields 6 to 8), output target and menu
''' visibility. Search history and past keywords are ten menu items each, reached through Filtr,
''' KeyLog and KenLog, which Load fills before any handler indexes them.
''' </summary>
Public Class Form1

    <STAThread()> Shared Sub Main()
        ' The message loop runs until this new Form1 closes.
        Application.Run(New Form1)
    End Sub
#Region " Sub Form1_Load "

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Form5 is shown modally further down, before the title is set, so Load waits there until
        ' it closes.
        Dim SK As New Form5

        'タイマーセット
        With Timer1
            ' 60000 ms gives one tick a minute, and Timer1_Tick lowers PrTimer by one on each
            ' tick. The timer stays off unless one of the timed versions below starts it.
            .Interval = 60000
            .Enabled = False
        End With

        'ステータスバーの項目を追加
        With StatusBar1.Panels
            ' Panel order is fixed. Other methods write progress and the file name to StaBar1 and
            ' the filter name to StaBar2. Stabar3 holds the keyword that LineFilter reads.
            .Add(StaBar1)
            .Add(StaBar2)
            .Add(Stabar3)

        End With
        With StaBar1
            .Text = "ファイルをドラックしてください"
            .Width = 180
            .ToolTipText = "ファイル"
        End With

        With StaBar2
            .Text = ""
            .Width = 120
            .ToolTipText = "フィルタ方式"
        End With
        With Stabar3
            .Text = ""
            .Width = 200
            .ToolTipText = "キーワード"
        End With

        'フィルタメニュー項目を CLASS に
        Filtr(0) = Filter1
        ' Filling these arrays from the menu items lets the numbered click handlers and the loops
        ' in ReLog, KeyReDrow and Syousai_Click reach each item by index 0 to 9. They must be
        ' filled before any of those run.
        Filtr(1) = Filter2
        Filtr(2) = Filter3
        Filtr(3) = Filter4
        Filtr(4) = Filter5
        Filtr(5) = Filter6
        Filtr(6) = Filter7
        Filtr(7) = Filter8
        Filtr(8) = Filter9
        Filtr(9) = Filter10

        '過去キーワード項目を CLASS に
        KeyLog(0) = Key1
        KeyLog(1) = Key2
        KeyLog(2) = Key3
        KeyLog(3) = Key4
        KeyLog(4) = Key5
        KeyLog(5) = Key6
        KeyLog(6) = Key7
        KeyLog(7) = Key8
        KeyLog(8) = Key9
        KeyLog(9) = Key10

        '検索履歴項目を CLASS に
        KenLog(0) = Log1
        KenLog(1) = Log2
        KenLog(2) = Log3
        KenLog(3) = Log4
        KenLog(4) = Log5
        KenLog(5) = Log6
        KenLog(6) = Log7
        KenLog(7) = Log8
        KenLog(8) = Log9
        KenLog(9) = Log10

        'バージョン読み込み
        Call ReadVersion()

        '版権表示
        SK.ShowDialog()

        'タイトル設定
        Me.Text = "DfClip " & Version

        '版情報記
        Select Case Version
            ' Version must already be set by ReadVersion. The two timed versions start Timer1 and
            ' put the minutes left, 2 or 3, in the title. "Basic" and "Plus" change nothing here.
            Case "Basic(試用中)"
                'Basic体験版
                '時間制限をかける
                Timer1.Enabled = True
                PrTimer = 2
                Me.Text = "DfClip " & Version & " あと " & PrTimer & " 分"

            Case "Plus(試用中)"
                'Plus体験版
                '時間制限をかける
                Timer1.Enabled = True
                PrTimer = 3
                Me.Text = "DfClip " & Version & " あと " & PrTimer & " 分"
            Case "Basic"

            Case "Plus"

            ' Any Version not matched above lands here, not only "Light". It locks the detail menu
            ' and the three numbered menus and fixes the plain "全てのデータ" filter.
            Case Else
                'Light版
                Syousai.Enabled = False
                NowFilter = "全てのデータ"
                MenuItem1.Enabled = False
                MenuItem2.Enabled = False
                MenuItem3.Enabled = False
        End Select

        ' One empty element instead of Nothing lets UBound and Filter run on these arrays before
        ' any file is dropped.
        ReDim FiltData(0)
        ReDim OlnalData(0)
        'リストビューを初期設定
        With ListView1
            .Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            With .Columns
                ' These three headers mark the plain-record layout. Handlers compare
                ' Columns(0).Text with "区切文字" to tell it apart from LineFilter's cell layout.
                .Add("テキスト", 300, HorizontalAlignment.Left)
                .Add("横位置", 70, HorizontalAlignment.Left)
                .Add("縦位置", 70, HorizontalAlignment.Left)
            End With
        End With
        '↓必要処理
        'キーワードなど読み込み・データなど必要なデータ読み込み

        ReadLogData()
        'ログの続行
        Select Case Version
            ' The filter is set again after ReadLogData, but only for the exact string "Light",
            ' while the earlier Case Else caught every unmatched version.
            Case "Light"
                NowFilter = "全てのデータ"
                StaBar2.Text = NowFilter
                Exit Select
            Case Else
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Pairs with ReadLogData in Load: the stored data is written back when the form is disposed.
    ''' </summary>
    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        '閉じる

        SaveLogData()
    End Sub

    '検索履歴の再検索処理まとめ・Sub ReLog
    Sub ReLog(ByVal Data As String)
        ' Searches the records in OlnalData for Data, shows the hits through DrowData, then
        ' rotates the history menu. Filter with CompareMethod.Binary matches substrings
        ' case-sensitively, so "ab" finds a record containing "xabc" but not one containing
        ' "XABC".
        Dim i As Integer
        Dim K(9) As String

        '改行を含むデータのみ
        FiltData = Filter(OlnalData, vbCr, True, CompareMethod.Binary)
        ' If no entry holds a carriage return, or the term is empty (Cancel), the search does
        ' nothing and the history is left unchanged.
        If UBound(FiltData) = -1 Or Data = "" Then
        Else

            Call FilterBun()

            ' Each hit is a whole vbCr-separated record, which DrowData later splits into text and
            ' position.
            FiltData = Filter(OlnalData, Data, True, CompareMethod.Binary)

            '検索履歴をSPLIT
            For i = 0 To 9
                ' Wrapping each entry in tabs makes the Filter below compare whole entries: vbTab
                ' & "ab" & vbTab is found in the wrapped "ab" but not in the wrapped "abc".
                K(i) = vbTab & KenLog(i).Text & vbTab
            Next

            '検索項目が検索履歴のどれに当たるか
            Dim KenData() As String
            ' Include = False keeps the entries that do not match, so the current term is taken
            ' out of the old list.
            KenData = Filter(K, vbTab & Data & vbTab, False, vbBinaryCompare)
            ' Repeated terms, such as empty slots, may all go, so the list is kept at nine.
            ReDim Preserve KenData(8)

            '検索履歴にデータ追加
            KenLog(0).Text = Data

            ' KenData(0..8) fill slots 1..9 behind the new term. If the term was not in the
            ' history, the oldest is dropped. If it was, it moves to the top.
            For i = 1 To 9
                KenLog(i).Text = Replace(KenData(i - 1), vbTab, "", 1, , CompareMethod.Binary)
            Next

            '再度表示
            Call DrowData()

        End If
    End Sub

    Private Sub LogNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogNew.Click
        '検索
        Dim s As String
        ' InputBox returns "" on Cancel, and ReLog then leaves everything as it is.
        s = InputBox("文字を入力してください", "検索")

        Call ReLog(s)

    End Sub

    '検索履歴のリクリックで再検索

    Private Sub Log1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log1.Click
        ' Clicking a history entry runs that search again, and ReLog moves the entry to the top.
        ' Log2 to Log10 work the same way with their own index.
        Call ReLog(KenLog(0).Text)
    End Sub

    Private Sub Log2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log2.Click
        Call ReLog(KenLog(1).Text)
    End Sub
    Private Sub Log3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log3.Click
        Call ReLog(KenLog(2).Text)
    End Sub
    Private Sub Log4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log4.Click
        Call ReLog(KenLog(3).Text)
    End Sub
    Private Sub Log5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log5.Click
        Call ReLog(KenLog(4).Text)
    End Sub
    Private Sub Log6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log6.Click
        Call ReLog(KenLog(5).Text)
    End Sub
    Private Sub Log7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log7.Click
        Call ReLog(KenLog(6).Text)
    End Sub
    Private Sub Log8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log8.Click
        Call ReLog(KenLog(7).Text)
    End Sub
    Private Sub Log9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log9.Click
        Call ReLog(KenLog(8).Text)
    End Sub
    Private Sub Log10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Log10.Click
        Call ReLog(KenLog(9).Text)
    End Sub


    '分解後データ表示
    Private Sub ListView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        Dim Text As String

        '最初のファイル
        Dim First As Integer

        Dim i As Integer

        Dim NewFile As Boolean

        'すべてのデータをチェック
        'フィルタの種類を配列に
        Dim NowSp() As String
        ' A full filter splits into eleven fields, 0 to 10. Field 9 is either "画面出力" or the path
        ' of a file that receives the output.
        NowSp = Split(NowFilter, vbTab)

        ' The drop is shown on screen as a single file unless the filter is a full one writing to
        ' a file. In that case every dropped file is read, filtered and appended to that file.
        If UBound(NowSp) <> 10 Then
            NewFile = True
        ElseIf NowSp(0) = "全てのデータ" Then
            NewFile = True
        ElseIf NowSp(9) = "画面出力" Then
            NewFile = True
        End If

        If NewFile = True Then
            'NewFile

            StaBar1.Text = "ファイル読み込み中"
            Me.Refresh()
            ' Only the first dropped path is used in this branch, and any further paths are
            ' ignored.
            ReadDfData = ReadData(e.Data.GetData(DataFormats.FileDrop)(0))

            Text = e.Data.GetData(DataFormats.FileDrop)(0)

            'ファイル名のみを抽出
            NowFileAll = Text
            ' The length after the last backslash gives the name: "C:\a\b.txt" has length 10 and
            ' its last "\" at 5, so Right takes 5 characters, "b.txt". With no backslash, InStrRev
            ' gives 0 and the whole text is kept.
            First = Len(Text) - InStrRev(Text, "\")
            NowFile = Microsoft.VisualBasic.Right(Text, First)

            ' Only entries that contain vbCr are kept as records, because LineFilter and DrowData
            ' split each record on vbCr.
            OlnalData = Filter(ReadDfData.Text, vbCr, True, CompareMethod.Binary)

            Call FilterBun()

            StaBar1.Text = "フィルタ処理中"
            Me.Refresh()
            ' LineFilter draws the list, either as cells or, for a plain filter, through DrowData.
            Call LineFilter()
        Else
            ' Each path gets the same read, name and filter steps as the single-file branch, with
            ' a per-file progress message.
            For i = 0 To UBound(e.Data.GetData(DataFormats.FileDrop))
                StaBar1.Text = "ファイル " & i + 1 & " 読み込み中"
                Me.Refresh()
                ReadDfData = ReadData(e.Data.GetData(DataFormats.FileDrop)(i))

                Text = e.Data.GetData(DataFormats.FileDrop)(i)

                'ファイル名のみを抽出
                NowFileAll = Text
                First = Len(Text) - InStrRev(Text, "\")
                NowFile = Microsoft.VisualBasic.Right(Text, First)

                OlnalData = Filter(ReadDfData.Text, vbCr, True, CompareMethod.Binary)

                Call FilterBun()

                StaBar1.Text = "ファイル " & i + 1 & " フィルタ処理中"
                Me.Refresh()
                Call LineFilter()


                ' Mode 1 appends, so each dropped file adds a section headed by its own name to
                ' the file named in field 9. The list on screen ends up showing only the last
                ' file.
                Call MakeFile(NowSp(9), 1, NowFile)
            Next

        End If
    End Sub

    '条件判断

    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter

        ' Only file drops get the Copy effect. Any other data keeps the effect None, so DragDrop
        ' is not raised for it.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    'データをクリップボードにコピー

    Private Sub DataAllCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataAllCopy.Click
        ' Copies every row to the clipboard in the format of the layout shown. Nothing happens for
        ' an empty list, or when the built text is empty.
        Dim L1 As Integer
        Dim L2 As Integer

        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        Dim Txt As String
        Dim Tag As String
        Dim NewData() As String

        With ListView1
            Select Case .Columns(0).Text
                Case "区切文字"
                    NewData = Split(NowFilter, vbTab)
                    '2009y
                    Tag = KCode(NewData(6))
                    ' In the cell layout, each row's texts are joined with Tag, and then the row's
                    ' column-0 separator is added. The last row's separator, "終点", is left off.
                    For L1 = 0 To .Items.Count - 1

                        For L2 = 1 To .Items(L1).SubItems.Count - 1
                            Txt = Txt & .Items(L1).SubItems(L2).Text & Tag
                        Next

                        ' SubItems also counts the column-0 item, so a count above 1 means at
                        ' least one cell text and a trailing Tag to trim. With Tag "," and texts A
                        ' and B, "A,B," becomes "A,B".
                        If .Items(L1).SubItems.Count <> 1 And .Items(L1).SubItems.Count <> 0 Then
                            Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - Len(Tag))
                        End If

                        If L1 <> .Items.Count - 1 Then
                            '2009y
                            Dim Tex As String
                            Tex = KCode(.Items(L1).Text)
                            Txt = Txt & Tex
                        End If

                    Next

                    If Txt <> "" Then
                        Clipboard.SetDataObject(Txt)
                    End If


                Case Else
                    For L1 = 0 To .Items.Count - 1
                        Txt = Txt & .Items(L1).Text & vbCrLf
                    Next
                    If Txt <> "" Then
                        ' Removes the final vbCrLf, which is two characters.
                        Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - 2)
                        Clipboard.SetDataObject(Txt)
                    End If

            End Select
        End With


    End Sub

    ''' <summary>
    ''' Copies only the selected rows. Unlike DataAllCopy, it ignores the column-0 separators. Texts
    ''' in a row are separated by Tag (field 6), and each row ends with Rap (field 8).
    ''' </summary>
    Private Sub DataCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataCopy.Click
        Dim L1 As Integer
        Dim L2 As Integer
        Dim Tag As String
        Dim Rap As String
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        Dim Txt As String

        With ListView1

            Select Case .Columns(0).Text
                Case "区切文字"
                    Dim NewData() As String
                    NewData = Split(NowFilter, vbTab)
                    '2009y
                    Tag = KCode(NewData(6))
                    Rap = KCode(NewData(8))

                    For L1 = 0 To .SelectedItems.Count - 1

                        For L2 = 1 To .SelectedItems(L1).SubItems.Count - 1
                            If L2 = .SelectedItems(L1).SubItems.Count - 1 Then
                                Txt = Txt & .SelectedItems(L1).SubItems(L2).Text & Rap
                            Else
                                Txt = Txt & .SelectedItems(L1).SubItems(L2).Text & Tag
                            End If
                        Next

                    Next

                    If Txt <> "" Then
                        ' Drops the Rap after the last row. If the selected rows hold no cell
                        ' texts, Txt stays empty and nothing is copied.
                        Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - Len(Rap))
                        Clipboard.SetDataObject(Txt)
                    End If

                Case Else
                    For L1 = 0 To .SelectedItems.Count - 1
                        Txt = Txt & .SelectedItems(L1).Text & vbCrLf
                    Next
                    If Txt <> "" Then
                        Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - 2)
                        Clipboard.SetDataObject(Txt)
                    End If

            End Select
        End With


    End Sub

    'データをドロー

    Sub DrowData()
        ' Fills the plain three-column list from FiltData and shows NowFile in the status bar.
        Dim i As Integer

        'ステータスバーに現在処理中のファイル名を表示

        StaBar1.Text = NowFile

        ' When nothing matched, the list is emptied.
        If UBound(FiltData) = -1 Then
            ' Clear also removes the columns, so the cell-layout header is gone as well.
            ListView1.Clear()
            Exit Sub
        End If

        'リストビューを初期設定
        With ListView1
            .Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            With .Columns
                .Add("テキスト", 300, HorizontalAlignment.Left)
                .Add("横位置", 70, HorizontalAlignment.Left)
                .Add("縦位置", 70, HorizontalAlignment.Left)
            End With


            'SP()に配列
            Dim SP() As String
            Dim items As ListViewItem

            For i = 0 To UBound(FiltData)
                ' A record's text is at index 1 and its horizontal and vertical positions at 3 and
                ' 5, so every record must split into at least six parts.
                SP = Split(FiltData(i), vbCr)

                'リストビューに追加
                items = New ListViewItem(SP(1))
                .Items.Add(items)
                items.SubItems.Add(SP(3))
                items.SubItems.Add(SP(5))

            Next

        End With


    End Sub

    'フィルタ処理・キーワードの隣の表・行・列を区切文字リストに

    Sub LineFilter()
        ' Builds one table per keyword hit, with cells bounded by ruling lines as the current
        ' filter says, and lists one item per cell. Column 0 holds the separator written after
        ' that cell: field 7, changed to field 8 at a row change in table mode, and "終点" on the
        ' last item. The cell's texts follow as sub-items, and the copy and save methods read this
        ' layout back.
        Dim F() As String
        Dim SP() As String
        Dim Key As String
        Dim Gyo As String
        Dim TT() As String
        Dim TX() As Integer
        Dim TY() As Integer
        Dim Ln(,) As Integer
        Dim R() As Integer
        Dim C() As Integer
        Dim Cel() As Integer
        Dim Kys() As Double
        Dim Tbl() As Boolean
        Dim Que() As Integer
        Dim Tate As Boolean
        Dim Keep As Boolean
        Dim i, j, k, m, n, s, t, qs, qe As Integer
        Dim kx, ky, MaxCnt As Integer
        Dim items As ListViewItem

        '例外を除いたデータ
        Call FilterBun()

        'フィルタの種類を配列に
        F = Split(NowFilter, vbTab)
        ' Anything other than a full eleven-field filter, and also the "全てのデータ" filter, falls back
        ' to the plain list.
        If UBound(F) <> 10 Then
            Call DrowData()
            Exit Sub
        ElseIf F(0) = "全てのデータ" Then
            Call DrowData()
            Exit Sub
        End If

        StaBar1.Text = NowFile

        'リストビューを初期設定
        With ListView1
            .Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .Columns.Add("区切文字", 80, HorizontalAlignment.Left)
        End With

        'テキストと位置を配列に
        ReDim TT(UBound(FiltData))
        ReDim TX(UBound(FiltData))
        ReDim TY(UBound(FiltData))
        ' TT, TX and TY hold each record's text and position under the same index, so the later
        ' loops can test positions without splitting again. Val turns non-numeric text into 0.
        For i = 0 To UBound(FiltData)
            SP = Split(FiltData(i), vbCr)
            TT(i) = SP(1)
            TX(i) = Val(SP(3))
            TY(i) = Val(SP(5))
        Next

        '罫線を配列に (0:x1 1:y1 2:x2 3:y2 4:横線は1)
        n = -1
        ' When no line data was read, n stays -1. Ln is then empty, every NearLine call returns
        ' -1, and no cells are built.
        If Not ReadDfData.XrLine Is Nothing Then
            ' Horizontal lines take indexes 0 to UBound(XrLine), and vertical ones follow them, so
            ' n is the last index of both together.
            n = UBound(ReadDfData.XrLine) + UBound(ReadDfData.YrLine) + 1
        End If
        ReDim Ln(n, 4)
        For i = 0 To n
            ' A horizontal entry has y at part 1 and its x range at parts 2 and 3, and is stored
            ' as (x1, y, x2, y, 1). A vertical entry has x at part 1 and its y range at parts 2
            ' and 3, and is stored as (x, y1, x, y2, 0).
            If i <= UBound(ReadDfData.XrLine) Then
                SP = Split(ReadDfData.XrLine(i), vbCr)
                Ln(i, 0) = Val(SP(2))
                Ln(i, 1) = Val(SP(1))
                Ln(i, 2) = Val(SP(3))
                Ln(i, 3) = Val(SP(1))
                Ln(i, 4) = 1
            Else
                SP = Split(ReadDfData.YrLine(i - UBound(ReadDfData.XrLine) - 1), vbCr)
                Ln(i, 0) = Val(SP(1))
                Ln(i, 1) = Val(SP(2))
                Ln(i, 2) = Val(SP(1))
                Ln(i, 3) = Val(SP(3))
                Ln(i, 4) = 0
            End If
        Next

        ' The keyword comes from the status bar. Tate is set when the reference is "下", "上" or
        ' "左右", and it makes the keyword ranges below compare row edges with the keyword's y
        ' instead of column edges with its x.
        Key = Stabar3.Text
        '行で区切る基準線
        Tate = (F(1) = "下" Or F(1) = "上" Or F(1) = "左右")

        ' Every record that equals the keyword as a whole, or holds it inside its text, builds its
        ' own table. An empty keyword matches nothing, so the list then stays empty.
        For k = 0 To UBound(TT)
            'キーワード (単独は同じデータ)
            If Key <> "" And (FiltData(k) = Key Or InStr(TT(k), Key) <> 0) Then
                ' R collects the y of row edges and C the x of column edges, and both start empty
                ' for each hit.
                kx = TX(k)
                ky = TY(k)
                R = New Integer() {}
                C = New Integer() {}

                Select Case F(1)
                    ' One row band: the nearest horizontal lines above and below the keyword.
                    ' Every vertical line that overlaps the band and lies within the two lines' x
                    ' range, with 1 unit of slack, adds a column edge. For example, with lines at
                    ' y 80 and 120 over x 0 to 200, a vertical line at x 100 running from y 0 to
                    ' 300 gives the edge 100.
                    Case "上下"
                        '上下の罫線に挟まれた１行
                        i = NearLine(Ln, "上", kx, ky)
                        j = NearLine(Ln, "下", kx, ky)
                        If i <> -1 And j <> -1 Then
                            R = New Integer() {Ln(i, 1), Ln(j, 1)}
                            For t = 0 To n
                                If Ln(t, 4) = 0 AndAlso Ln(t, 1) < Ln(j, 1) AndAlso Ln(t, 3) > Ln(i, 1) AndAlso Ln(t, 0) >= Math.Min(Ln(i, 0), Ln(j, 0)) - 1 AndAlso Ln(t, 0) <= Math.Max(Ln(i, 2), Ln(j, 2)) + 1 Then
                                    Call AddEdge(C, Ln(t, 0))
                                End If
                            Next
                        End If
                    ' The same as "上下" with the axes swapped: the nearest vertical lines to the
                    ' left and right give one column, and the crossing horizontal lines give the
                    ' row edges.
                    Case "左右"
                        '左右の罫線に挟まれた１列
                        i = NearLine(Ln, "左", kx, ky)
                        j = NearLine(Ln, "右", kx, ky)
                        If i <> -1 And j <> -1 Then
                            C = New Integer() {Ln(i, 0), Ln(j, 0)}
                            For t = 0 To n
                                If Ln(t, 4) = 1 AndAlso Ln(t, 0) < Ln(j, 0) AndAlso Ln(t, 2) > Ln(i, 0) AndAlso Ln(t, 1) >= Math.Min(Ln(i, 1), Ln(j, 1)) - 1 AndAlso Ln(t, 1) <= Math.Max(Ln(i, 3), Ln(j, 3)) + 1 Then
                                    Call AddEdge(R, Ln(t, 1))
                                End If
                            Next
                        End If
                    ' A breadth-first walk starts from the nearest line in direction F(1) and
                    ' collects every line whose box touches, or comes within 1 unit of, a line
                    ' already taken. Tbl marks lines already queued, so each enters Que once and
                    ' qe never passes n+1. For example, (0,10)-(100,10) joins (101,0)-(101,50),
                    ' because 101 <= 100+1.
                    Case Else
                        '最初の罫線とつながる罫線すべてで表
                        s = NearLine(Ln, F(1), kx, ky)
                        If s <> -1 Then
                            ReDim Tbl(n)
                            ReDim Que(n)
                            Tbl(s) = True
                            Que(0) = s
                            qs = 0
                            qe = 1
                            Do While qs < qe
                                i = Que(qs)
                                qs = qs + 1
                                For t = 0 To n
                                    '交わるか、端が１以内
                                    If Not Tbl(t) AndAlso Ln(t, 0) <= Ln(i, 2) + 1 AndAlso Ln(i, 0) <= Ln(t, 2) + 1 AndAlso Ln(t, 1) <= Ln(i, 3) + 1 AndAlso Ln(i, 1) <= Ln(t, 3) + 1 Then
                                        Tbl(t) = True
                                        Que(qe) = t
                                        qe = qe + 1
                                    End If
                                Next
                            Loop
                            For t = 0 To qe - 1
                                If Ln(Que(t), 4) = 1 Then
                                    Call AddEdge(R, Ln(Que(t), 1))
                                Else
                                    Call AddEdge(C, Ln(Que(t), 0))
                                End If
                            Next
                        End If
                End Select
                ' Sorted edges run top to bottom and left to right, so cell (i, j) spans R(i) to
                ' R(i+1) and C(j) to C(j+1).
                Array.Sort(R)
                Array.Sort(C)

                'セルの並び (縦リストは列ごと)
                For m = 0 To Math.Max(UBound(R), 0) * Math.Max(UBound(C), 0) - 1
                    If F(2) = "縦リスト" Then
                        i = m Mod UBound(R)
                        j = m \ UBound(R)
                    Else
                        i = m \ UBound(C)
                        j = m Mod UBound(C)
                    End If

                    'キーワードの処理
                    Select Case F(5)
                        ' With Tate and the keyword at y 100, "キーワード～終点" keeps rows whose top is
                        ' below the keyword: edges 80, 120, 160 keep only the row from 120.
                        ' "始点～キーワード" keeps rows whose bottom is above it: edges 40, 80, 120 keep
                        ' only the row from 40.
                        Case "キーワード～終点"
                            If Tate Then Keep = R(i) > ky Else Keep = C(j) > kx
                        Case "始点～キーワード"
                            If Tate Then Keep = R(i + 1) < ky Else Keep = C(j + 1) < kx
                        Case Else
                            Keep = True
                    End Select

                    If Keep Then
                        'セル内のテキストを優先順位で並べる
                        Cel = New Integer() {}
                        Kys = New Double() {}
                        For t = 0 To UBound(TT)
                            ' The ranges are half-open, so a text lying exactly on a shared edge
                            ' goes to the cell that starts there.
                            If TX(t) >= C(j) And TX(t) < C(j + 1) And TY(t) >= R(i) And TY(t) < R(i + 1) Then
                                ReDim Preserve Cel(UBound(Cel) + 1)
                                ReDim Preserve Kys(UBound(Kys) + 1)
                                Cel(UBound(Cel)) = t
                                If F(4) = "縦優先" Then
                                    ' "縦優先" sorts by y and then x: (x 30, y 5) gives 5000030 and
                                    ' comes before (x 10, y 6) at 6000010. This order holds while
                                    ' the minor coordinate stays below 1,000,000.
                                    Kys(UBound(Kys)) = TY(t) * 1000000.0 + TX(t)
                                Else
                                    Kys(UBound(Kys)) = TX(t) * 1000000.0 + TY(t)
                                End If
                            End If
                        Next
                        ' Cel is reordered together with its keys, so it lists record indexes in
                        ' reading order.
                        Array.Sort(Kys, Cel)

                        '空白セル
                        If UBound(Cel) <> -1 Or F(3) <> "無視" Then
                            '表は行の最後を改行に
                            If F(2) = "表" And ListView1.Items.Count <> 0 And Gyo <> k & ":" & i Then
                                ' In table mode, when a new row or a new keyword hit starts, the
                                ' previous item's separator changes from field 7 to field 8. Gyo
                                ' holds the hit and row as "k:i". For cells A and B in row 0 and C
                                ' in row 1, the separators end as F(7), F(8), then "終点".
                                ListView1.Items(ListView1.Items.Count - 1).Text = F(8)
                            End If
                            Gyo = k & ":" & i

                            items = New ListViewItem(F(7))
                            For t = 0 To UBound(Cel)
                                items.SubItems.Add(TT(Cel(t)))
                            Next
                            ListView1.Items.Add(items)
                            ' MaxCnt is the largest number of texts in any one cell, and it sets
                            ' how many text columns are added after the loop.
                            MaxCnt = Math.Max(MaxCnt, UBound(Cel) + 1)
                        End If
                    End If
                Next
            End If
        Next

        With ListView1
            If .Items.Count <> 0 Then
                ' MakeFile turns this "終点" into field 8, and DataAllCopy leaves it off.
                .Items(.Items.Count - 1).Text = "終点"
            End If
            For t = 1 To MaxCnt
                .Columns.Add("テキスト" & t, 100, HorizontalAlignment.Left)
            Next
        End With
    End Sub

    '基準線の方向で一番近い罫線 (無ければ -1)
    Function NearLine(ByVal Ln(,) As Integer, ByVal Muki As String, ByVal kx As Integer, ByVal ky As Integer) As Integer
        ' Returns the index of the nearest line in direction Muki that spans the keyword's other
        ' coordinate: horizontal lines for "上" and "下", vertical lines for "左" and "右". Only
        ' distances above 0 count, so a line passing exactly through the point is skipped. For a
        ' point at y 100, lines at y 80 and y 120 give "上" distances 20 and -20, so the line at 80
        ' wins. Any other Muki returns -1 on the first pass.
        Dim i As Integer
        Dim d As Integer
        Dim Mind As Integer
        Dim Span As Boolean

        NearLine = -1
        For i = 0 To UBound(Ln)
            Select Case Muki
                Case "下"
                    d = Ln(i, 1) - ky
                    Span = Ln(i, 4) = 1 And Ln(i, 0) <= kx And kx <= Ln(i, 2)
                Case "上"
                    d = ky - Ln(i, 1)
                    Span = Ln(i, 4) = 1 And Ln(i, 0) <= kx And kx <= Ln(i, 2)
                Case "右"
                    d = Ln(i, 0) - kx
                    Span = Ln(i, 4) = 0 And Ln(i, 1) <= ky And ky <= Ln(i, 3)
                Case "左"
                    d = kx - Ln(i, 0)
                    Span = Ln(i, 4) = 0 And Ln(i, 1) <= ky And ky <= Ln(i, 3)
                Case Else
                    Exit Function
            End Select
            If Span And d > 0 And (NearLine = -1 Or d < Mind) Then
                NearLine = i
                Mind = d
            End If
        Next
    End Function

    '罫線の位置を重複なしで追加
    Sub AddEdge(ByRef E() As Integer, ByVal v As Integer)
        ' E must already be an array, and New Integer() {} with UBound -1 works. Two lines at the
        ' same coordinate give only one edge.
        If Array.IndexOf(E, v) <> -1 Then
            Exit Sub
        End If
        ReDim Preserve E(UBound(E) + 1)
        E(UBound(E)) = v
    End Sub

    '検索処理

    Private Sub AllKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllKey.Click

        ' In the cell layout, column 0 holds a separator rather than a record's text, so nothing
        ' is done.
        If ListView1.Columns(0).Text = "区切文字" Then
            Exit Sub
        End If

        If ListView1.SelectedIndices.Count = 0 Then
            Exit Sub
        End If

        ' The selected text becomes the keyword used by later LineFilter runs and moves to the top
        ' of the past keywords.
        Stabar3.Text = ListView1.SelectedItems(0).Text

        '過去キーワードの並び変え
        Call KeyReDrow(ListView1.SelectedItems(0).Text)

    End Sub

    'データ選択

    Private Sub SingleKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleKey.Click
        Dim Txt As String

        If ListView1.SelectedIndices.Count = 0 Then
            Exit Sub
        End If

        If ListView1.Columns(0).Text = "区切文字" Then
            Exit Sub
        End If


        With ListView1.SelectedItems(0)
            ' Builds the key in the record's own vbCr layout, with the text at part 1 and the
            ' positions at parts 3 and 5. LineFilter's whole-record comparison can then match it.
            Txt = "Text:" & vbCr & .Text & vbCr & "Xr:" & vbCr & .SubItems(1).Text
            Txt = Txt & vbCr & "Yr:" & vbCr & .SubItems(2).Text & vbCr
            Stabar3.Text = Txt
        End With

    End Sub

    '過去キーワードの順番変更
    Sub KeyReDrow(ByVal KeyW As String)
        Dim SK(9) As String
        Dim SK2() As String
        Dim i As Integer
        For i = 0 To 9
            SK(i) = vbTab & KeyLog(i).Text & vbTab
        Next
        ' The same tab-wrapping removes only the exact keyword. Joining with the keyword in front
        ' and splitting again gives the list with KeyW first. It is kept at ten items, so an
        ' eleventh is dropped and repeated empty slots leave blanks at the end.
        SK2 = Filter(SK, vbTab & KeyW & vbTab, False, 0)
        Dim SK3 As String
        '2009y
        SK3 = KeyW & vbCr & Join(SK2, vbCr)
        SK2 = Split(SK3, vbCr, -1, CompareMethod.Binary)
        ReDim Preserve SK2(9)
        For i = 0 To 9
            KeyLog(i).Text = Replace(SK2(i), vbTab, "", 1, -1, CompareMethod.Binary)
        Next

    End Sub

    '以下　フィルタ選択

    Private Sub Filter1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter1.Click

        ' Each numbered filter item installs its stored definition from FilType and redraws, and
        ' its menu label shows in the status bar. Filter2 to Filter10 do the same with their own
        ' index.
        StaBar2.Text = Filtr(0).Text
        NowFilter = FilType(0)
        Call LineFilter()
    End Sub

    Private Sub Filter2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter2.Click
        StaBar2.Text = Filtr(1).Text
        NowFilter = FilType(1)
        Call LineFilter()

    End Sub

    Private Sub Filter3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter3.Click
        StaBar2.Text = Filtr(2).Text
        NowFilter = FilType(2)
        Call LineFilter()
    End Sub

    Private Sub Filter4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter4.Click
        StaBar2.Text = Filtr(3).Text
        NowFilter = FilType(3)
        Call LineFilter()
    End Sub

    Private Sub Filter5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter5.Click
        StaBar2.Text = Filtr(4).Text
        NowFilter = FilType(4)
        Call LineFilter()
    End Sub

    Private Sub Filter6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter6.Click
        StaBar2.Text = Filtr(5).Text
        NowFilter = FilType(5)
        Call LineFilter()
    End Sub

    Private Sub Filter7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter7.Click
        StaBar2.Text = Filtr(6).Text
        NowFilter = FilType(6)
        Call LineFilter()
    End Sub

    Private Sub Filter8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter8.Click
        StaBar2.Text = Filtr(7).Text
        NowFilter = FilType(7)
        Call LineFilter()
    End Sub

    Private Sub Filter9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter9.Click
        StaBar2.Text = Filtr(8).Text
        NowFilter = FilType(8)
        Call LineFilter()
    End Sub

    Private Sub Filter10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Filter10.Click
        StaBar2.Text = Filtr(9).Text
        NowFilter = FilType(9)
        Call LineFilter()
    End Sub

    Private Sub AllData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllData.Click
        ' "全てのデータ" makes LineFilter fall back to the plain list.
        StaBar2.Text = "全てのデータ"
        NowFilter = "全てのデータ"
        Call LineFilter()
    End Sub

    Private Sub Key1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key1.Click
        ' Choosing a past keyword makes it current and moves it to the top. The list is redrawn
        ' only at the next LineFilter call.
        Stabar3.Text = KeyLog(0).Text
        Call KeyReDrow(KeyLog(0).Text)
    End Sub

    Private Sub Key2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key2.Click
        Stabar3.Text = KeyLog(1).Text
        Call KeyReDrow(KeyLog(1).Text)
    End Sub

    Private Sub Key3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key3.Click
        Stabar3.Text = KeyLog(2).Text
        Call KeyReDrow(KeyLog(2).Text)
    End Sub

    Private Sub Key4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key4.Click
        Stabar3.Text = KeyLog(3).Text
        Call KeyReDrow(KeyLog(3).Text)
    End Sub

    Private Sub Key5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key5.Click
        Stabar3.Text = KeyLog(4).Text
        Call KeyReDrow(KeyLog(4).Text)
    End Sub

    Private Sub Key6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key6.Click
        Stabar3.Text = KeyLog(5).Text
        Call KeyReDrow(KeyLog(5).Text)
    End Sub

    Private Sub Key7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key7.Click
        Stabar3.Text = KeyLog(6).Text
        Call KeyReDrow(KeyLog(6).Text)
    End Sub

    Private Sub Key8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key8.Click
        Stabar3.Text = KeyLog(7).Text
        Call KeyReDrow(KeyLog(7).Text)
    End Sub

    Private Sub Key9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key9.Click
        Stabar3.Text = KeyLog(8).Text
        Call KeyReDrow(KeyLog(8).Text)
    End Sub

    Private Sub Key10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Key10.Click
        Stabar3.Text = KeyLog(9).Text
        Call KeyReDrow(KeyLog(9).Text)
    End Sub

    '以下 例外編集

    Private Sub Reigai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reigai.Click
        Dim SK As New Form2

        ' The form stays hidden while Form2 is open modally. LineFilter then redraws from whatever
        ' state Form2 left, before the form is shown again.
        Me.Hide()
        SK.ShowDialog()
        Call LineFilter()
        Me.Show()
    End Sub

    '以下 詳細設定

    Private Sub Syousai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Syousai.Click
        Dim SK As New Form3
        Dim SPL() As String
        Dim i As Integer

        Me.Hide()
        SK.ShowDialog()

        ' Menu labels come from field 0 of each FilType entry. Field 10 is converted to Boolean
        ' for Visible, so it must read as one, such as "True".
        For i = 0 To 9
            SPL = Split(FilType(i), vbTab)
            Filtr(i).Text = SPL(0)
            Filtr(i).Visible = SPL(10)
        Next
        Me.Show()
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the list at the form's size minus fixed margins of 23 and 80 pixels.
        ListView1.Width = Me.Width - 23
        ListView1.Height = Me.Height - 80
    End Sub

    '以下 例外項目追加

    Private Sub AllAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllAdd.Click
        ' The match mode string is stored with each new exception entry, "完全一致" here and "部分一致"
        ' from BubAdd.
        Call ReiTuika("完全一致")

    End Sub
    Private Sub BubAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BubAdd.Click
        Call ReiTuika("部分一致")
    End Sub

    Sub ReiTuika(ByVal Chack As String)
        Dim i As Integer
        Dim NewRei() As String
        Dim tuikasu As Integer

        ' Adds one exception entry per selected item, removes duplicates and filters again.
        ' ReigaiData must already be an array, because UBound is taken on it.
        tuikasu = ListView1.SelectedItems.Count

        If tuikasu = 0 Then
            Exit Sub
        End If

        ReDim NewRei(UBound(ReigaiData) + tuikasu)

        For i = 0 To UBound(ReigaiData)
            NewRei(i) = ReigaiData(i)
        Next

        For i = UBound(ReigaiData) + 1 To UBound(NewRei)
            ' Entries read: item text, tab, "Chack:", tab, mode, tab, "True". The text is taken
            ' from column 0, which in the cell layout is a separator.
            NewRei(i) = ListView1.SelectedItems(i - UBound(ReigaiData) - 1).Text & vbTab & "Chack:" & vbTab & Chack & vbTab & CStr(True)
        Next

        ReDim ReigaiData(UBound(NewRei))
        i = 0
        ' Each pass keeps NewRei(0) and then drops every remaining entry equal to it, so
        ' repeated entries end up once, in first-seen order.
        Do
            ReigaiData(i) = NewRei(0)
            i = i + 1
            NewRei = Array.FindAll(NewRei, Function(Rei) Rei <> ReigaiData(i - 1))
        Loop Until UBound(NewRei) = -1
        ' Keeps only entries that contain a tab, and every entry built here has one.
        ReigaiData = Filter(ReigaiData, vbTab, True, CompareMethod.Binary)

        '再フィルタ
        Call LineFilter()

    End Sub

    ''' <summary>
    ''' Applies filter Filt through NowFilter. When NowFilt is a full filter with a file target in
    ''' field 9, it also rewrites that file (Mode 2) with the list under NowFile's name. The status
    ''' bar and the file check read NowFilt, while LineFilter uses Filt.
    ''' </summary>
    Sub FilterBunki(ByVal Filt As String, ByVal NowFilt As String)
        Dim NewSp() As String
        Dim NewFile As Boolean

        'バーのステータス変更
        StaBar2.Text = NowFilt

        '現在のフィルタをセット
        NowFilter = Filt

        NewSp = Split(NowFilt, vbTab)

        '新しいデータかどうかのチェック
        If UBound(NewSp) <> 10 Then
            NewFile = True
        ElseIf NewSp(0) = "全てのデータ" Then
            NewFile = True
        ElseIf NewSp(9) = "画面出力" Then
            NewFile = True
        End If
        'フィルタ処理

        StaBar1.Text = "フィルタ処理中"
        Me.Refresh()
        Call LineFilter()
        If NewFile = False Then
            Call MakeFile(NewSp(9), 2, NowFile)
        End If
        StaBar1.Text = ""
        Me.Refresh()

    End Sub

    Private Sub CsvFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CsvFile.Click
        Dim SK As New SaveFileDialog

        SK.Filter = "テキストファイル|*.txt|ＣＳＶファイル|*.csv"
        SK.Title = "データのの保存"
        ' A cancelled dialog leaves FileName empty, and MakeFile then returns without writing. The
        ' header title is the status-bar text.
        SK.ShowDialog()


        Call MakeFile(SK.FileName, 2, StaBar1.Text)

    End Sub

    ''' <summary>
    ''' Writes the list to File under a "[ Title ]" header using file number 1, which must not be
    ''' open at the time. Mode 1 appends, and any other mode replaces the file. Nothing is written
    ''' for an empty list or an empty name.
    ''' </summary>
    Sub MakeFile(ByVal File As String, ByVal Mode As Integer, ByVal Title As String)
        Dim L1 As Integer
        Dim L2 As Integer
        Dim Tag As String
        Dim Txt As String
        Dim NewData() As String
        Dim Tex As String
        If ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        If File = "" Then
            Exit Sub
        End If

        'ファイルオープン
        If Mode = 1 Then
            FileOpen(1, File, OpenMode.Append)
        Else
            ' Opening in Binary creates a missing file, so Kill always has a file to delete, and
            ' Output then starts it empty.
            FileOpen(1, File, OpenMode.Binary)
            FileClose(1)
            Kill(File)
            FileOpen(1, File, OpenMode.Output)
        End If
        With ListView1

            Select Case .Columns(0).Text
                Case "区切文字"
                    NewData = Split(NowFilter, vbTab)
                    '2009y
                    Tag = KCode(NewData(6))

                    ' Print adds no line ending, so the header is followed by field 8's separator
                    ' here and by vbCrLf in the plain layout.
                    Print(1, "[ " & Title & " ]" & KCode(NewData(8)))

                    ' Rows are joined as in DataAllCopy, but every row's separator is written,
                    ' with "終点" turned into field 8, and the whole text goes out in one Print.
                    For L1 = 0 To .Items.Count - 1

                        For L2 = 1 To .Items(L1).SubItems.Count - 1
                            Txt = Txt & .Items(L1).SubItems(L2).Text & Tag
                        Next

                        If .Items(L1).SubItems.Count <> 1 And .Items(L1).SubItems.Count <> 0 Then
                            Txt = Microsoft.VisualBasic.Left(Txt, Len(Txt) - Len(Tag))
                        End If

                        '2009y
                        Tex = KCode(.Items(L1).Text)

                        If Tex = "終点" Then
                            Tex = KCode(NewData(8))
                        End If

                        Txt = Txt & Tex

                    Next

                    Print(1, Txt)
                Case Else

                    Print(1, "[ " & Title & " ]" & vbCrLf)

                    For L1 = 0 To .Items.Count - 1
                        Txt = Txt & .Items(L1).Text & vbCrLf
                    Next

                    Print(1, Txt)
            End Select
        End With

        FileClose(1)


    End Sub

    ''' <summary>
    ''' Runs once a minute after Load starts the timer. With PrTimer 2, the first tick shows 1 in
    ''' the title and the second tick stops the program with End.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        PrTimer = PrTimer - 1

        If PrTimer = 0 Then
            End
        End If

        Me.Text = "DfClip " & Version & " あと " & PrTimer & " 分"
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        With Me
            ' The menu text names the next action, so each click flips TopMost and swaps the
            ' label.
            If MenuItem9.Text = "優先表示ON" Then
                .TopMost = True
                MenuItem9.Text = "優先表示OFF"
            Else
                .TopMost = False
                MenuItem9.Text = "優先表示ON"
            End If
        End With


    End Sub
End Class
