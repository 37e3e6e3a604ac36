''' <summary>
''' Stores settings in Log.Dwl beside the executable as CR-terminated lines in a fixed order, ended
''' by a "LOF" line, and moves them to and from shared globals and form controls. ReadLogData parses
''' that order and, on any error, calls MakeSaveData, which writes defaults and rereads them.
''' SaveLogData writes the same order, so both must change together. ReadVersion sets Version from
''' keyword.dwl. Every method uses file number 1.
''' </summary>
Module FileAccess


    Public Sub ReadLogData()


        ' Any failure below, such as a missing line, a bad Boolean or too few tab fields, jumps to
        ' TE and rebuilds the file from defaults.
        On Error GoTo TE
        ' Opening for Append and closing creates an empty file if it is absent; an empty file then
        ' fails at the first LineInput and goes to defaults.
        FileOpen(1, Application.StartupPath & "\Log.Dwl", OpenMode.Append)
        FileClose(1)

        FileOpen(1, Application.StartupPath & "\Log.Dwl", OpenMode.Input)
        Dim str As String
        str = LineInput(1)
        NowFilter = str
        Dim strs() As String
        strs = Split(str, vbTab)
        StaBar2.Text = strs(0)

        str = LineInput(1)
        ' Tabs stand in for line breaks so the multi-line text fits on one file line.
        Stabar3.Text = Replace(str, vbTab, vbCr)

        str = LineInput(1)
        FilAll = CBool(str)

        str = LineInput(1)
        FilBub = CBool(str)

        Dim i As Integer
        ' Each filter-type line needs at least eleven tab fields; field 10 sets the control's
        ' visibility.
        For i = 0 To 9
            FilType(i) = LineInput(1)
            strs = Split(FilType(i), vbTab)
            Filtr(i).Text = strs(0)
            If CBool(strs(10)) = False Then
                Filtr(i).Visible = False
            Else
                Filtr(i).Visible = True
            End If
        Next

        For i = 0 To 9
            str = LineInput(1)
            KeyLog(i).Text = str
        Next
        For i = 0 To 9
            str = LineInput(1)
            KenLog(i).Text = str
        Next

        str = LineInput(1)

        i = 0
        ' The byte length bounds the remaining line count, so the loop cannot overrun; for
        ' example, a 300-byte file gives 301 slots.
        ReDim ReigaiData(LOF(1))
        Do Until str = "LOF"

            ReigaiData(i) = str
            str = LineInput(1)
            i = i + 1
        Loop
        ' Keeping only entries with a tab drops the unused slots; with no entries, UBound becomes
        ' -1.
        ReigaiData = Filter(ReigaiData, vbTab)
        FileClose(1)
        Exit Sub

TE:
        FileClose(1)
        Call MakeSaveData()

    End Sub

    Public Sub SaveLogData()
        ' Output mode truncates the file, so values must follow ReadLogData's order.
        FileOpen(1, Application.StartupPath & "\Log.Dwl", OpenMode.Output)

        Print(1, NowFilter & vbCr)
        Print(1, Replace(Stabar3.Text, vbCr, vbTab) & vbCr)
        Print(1, CStr(FilAll) & vbCr)
        Print(1, CStr(FilBub) & vbCr)

        Dim i As Integer
        For i = 0 To 9
            Print(1, FilType(i) & vbCr)
        Next
        For i = 0 To 9
            Print(1, KeyLog(i).Text & vbCr)
        Next
        For i = 0 To 9
            Print(1, KenLog(i).Text & vbCr)
        Next

        For i = 0 To UBound(ReigaiData)
            Print(1, ReigaiData(i) & vbCr)
        Next

        Print(1, "LOF")
        FileClose(1)
    End Sub



    '新規作成(初期化時のみ)
    Public Sub MakeSaveData()

        ' The eleventh field is True only for the first six lines, so four filter controls start
        ' hidden.
        Dim Str(9) As String


        Str(0) = "表の取り出し（上）" & vbTab & "上" & vbTab & "表" & vbTab & "認識" & vbTab & "縦優先" & vbTab & "始点～終点" & vbTab & "半角スペース" & vbTab & "Tab(Chr09)" & vbTab & "Cr(Chr0D)" & vbTab & "画面出力" & vbTab & "True"
        Str(1) = "表の取り出し（下）" & vbTab & "下" & vbTab & "表" & vbTab & "認識" & vbTab & "縦優先" & vbTab & "始点～終点" & vbTab & "半角スペース" & vbTab & "Tab(Chr09)" & vbTab & "Cr(Chr0D)" & vbTab & "画面出力" & vbTab & "True"
        Str(2) = "表の取り出し（右）" & vbTab & "右" & vbTab & "表" & vbTab & "認識" & vbTab & "縦優先" & vbTab & "始点～終点" & vbTab & "半角スペース" & vbTab & "Tab(Chr09)" & vbTab & "Cr(Chr0D)" & vbTab & "画面出力" & vbTab & "True"
        Str(3) = "表の取り出し（左）" & vbTab & "左" & vbTab & "表" & vbTab & "認識" & vbTab & "縦優先" & vbTab & "始点～終点" & vbTab & "半角スペース" & vbTab & "Tab(Chr09)" & vbTab & "Cr(Chr0D)" & vbTab & "画面出力" & vbTab & "True"
        Str(4) = "列の取り出し" & vbTab & "左右" & vbTab & "縦リスト" & vbTab & "認識" & vbTab & "縦優先" & vbTab & "始点～終点" & vbTab & "半角スペース" & vbTab & "Cr(Chr0D)" & vbTab & "なし" & vbTab & "画面出力" & vbTab & "True"
        Str(5) = "行の取り出し" & vbTab & "上下" & vbTab & "縦リスト" & vbTab & "認識" & vbTab & "横優先" & vbTab & "始点～終点" & vbTab & "半角スペース" & vbTab & "Tab(Chr09)" & vbTab & "なし" & vbTab & "画面出力" & vbTab & "True"
        Str(6) = "設定７" & vbTab & "下" & vbTab & "縦リスト" & vbTab & "無視" & vbTab & "横優先" & vbTab & "キーワード～終点" & vbTab & "なし" & vbTab & "なし" & vbTab & "なし" & vbTab & "画面出力" & vbTab & "False"
        Str(7) = "設定８" & vbTab & "下" & vbTab & "縦リスト" & vbTab & "無視" & vbTab & "横優先" & vbTab & "キーワード～終点" & vbTab & "なし" & vbTab & "なし" & vbTab & "なし" & vbTab & "画面出力" & vbTab & "False"
        Str(8) = "設定９" & vbTab & "下" & vbTab & "縦リスト" & vbTab & "無視" & vbTab & "横優先" & vbTab & "キーワード～終点" & vbTab & "なし" & vbTab & "なし" & vbTab & "なし" & vbTab & "画面出力" & vbTab & "False"
        Str(9) = "設定１０" & vbTab & "下" & vbTab & "縦リスト" & vbTab & "無視" & vbTab & "横優先" & vbTab & "キーワード～終点" & vbTab & "なし" & vbTab & "なし" & vbTab & "なし" & vbTab & "画面出力" & vbTab & "False"

        ' Making sure the file exists keeps Kill from raising on a missing file.
        FileOpen(1, Application.StartupPath & "\Log.Dwl", OpenMode.Append)
        FileClose(1)
        Kill(Application.StartupPath & "\Log.Dwl")

        FileOpen(1, Application.StartupPath & "\Log.Dwl", OpenMode.Output)

        Print(1, "全てのデータ" & vbCr)
        Print(1, vbCr)
        Print(1, CStr(False) & vbCr)
        Print(1, CStr(False) & vbCr)

        Dim i As Integer
        For i = 0 To 9
            Print(1, Str(i) & vbCr)
        Next
        For i = 0 To 9
            ' The literal text "Nothing" goes into the KeyLog and KenLog controls on reread.
            Print(1, "Nothing" & vbCr)
        Next
        For i = 0 To 9
            Print(1, "Nothing" & vbCr)
        Next

        ' No exception lines are written, so ReigaiData ends up empty.
        Print(1, "LOF")
        FileClose(1)

        Call ReadLogData()

    End Sub

    Public Sub ReadVersion()
        FileOpen(1, Application.StartupPath & "\keyword.dwl", OpenMode.Append)
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\keyword.dwl", OpenMode.Input)

        ' An empty or new keyword.dwl gives "Light"; otherwise only the first line is compared,
        ' and any unlisted value also gives "Light".
        If LOF(1) = 0 Then
            Version = "Light"
            FileClose(1)
        Else

            Dim str As String
            str = LineInput(1)
            FileClose(1)

            Select Case str
                Case "ausheydgaoenbydbhxsj"
                    Version = "Basic"
                Case "teydhwidnduydjhehehe"
                    Version = "Plus"
                Case Else
                    Version = "Light"
            End Select

        End If


    End Sub

End Module
