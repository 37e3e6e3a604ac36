''' <summary>
''' Narrows OlnalData to the entries that contain a CR, storing them in FiltData, then removes
''' entries matched by the enabled exception rules in ReigaiData; it also maps delimiter names to
''' characters. Exact rules run when FilAll is True and partial rules when FilBub is True. A rule
''' applies only when its fourth tab field is True.
''' </summary>
Module FilterRu
    Sub FilterBun()
        FiltData = Filter(OlnalData, vbCr)


        ' FiltData is already set, so an empty rule list leaves every CR-bearing entry.
        If UBound(ReigaiData) = -1 Then
            Exit Sub
        End If

        Dim Temp() As String
        Dim Buf() As String

        Dim Buf2() As String
        Dim i, j As Integer

        Dim TTT() As String

        '除外完全一致
        Temp = Filter(ReigaiData, "Chack:" & vbTab & "完全一致" & vbTab, True)
        If FilAll = True And UBound(Temp) <> -1 Then

            For i = 0 To UBound(Temp)
                Buf = Split(Temp(i), vbTab)
                If CBool(Buf(3)) Then
                    FiltData = Filter(FiltData, "Text:" & vbCr & Buf(0) & vbCr, False)
                End If
            Next
        End If

        '除外部分一致
        Temp = Filter(ReigaiData, "Chack:" & vbTab & "部分一致" & vbTab, True)

        If FilBub = True And UBound(Temp) <> -1 Then

            ' TTT holds each entry's second CR field, the text the partial rules search.
            ReDim TTT(UBound(FiltData))
            For i = 0 To UBound(FiltData)
                Buf = Split(FiltData(i), vbCr)
                TTT(i) = Buf(1)
            Next
            For i = 0 To UBound(Temp)
                Buf = Split(Temp(i), vbTab)

                '表示する場合
                If CBool(Buf(3)) Then
                    ' Matching is by substring: rule "ab" takes text "cabd", whose entries are
                    ' then dropped.
                    Buf2 = Filter(TTT, Buf(0), True)

                    For j = 0 To UBound(Buf2)
                        FiltData = Filter(FiltData, "Text:" & vbCr & Buf2(j) & vbCr, False)
                    Next
                End If
            Next
        End If

    End Sub

    '区切文字の名称を文字に変換
    Function KCode(ByVal Name As String) As String
        Select Case Name
            Case "なし"
                KCode = ""
            Case "半角スペース"
                KCode = " "
            Case "Tab(Chr09)"
                KCode = vbTab
            Case "CrLf(Chr0D0A)"
                KCode = vbCrLf
            Case "Cr(Chr0D)"
                KCode = vbCr
            Case Else
                '任意の文字・終点はそのまま
                KCode = Name
        End Select
    End Function

End Module
