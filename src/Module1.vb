''' <summary>
''' Parses the text of a DXF drawing into string records for texts and for horizontal and vertical
''' line segments, scaled to a 0 to 1000 grid. ReadData walks the file line by line with a state
''' number: a keyword read through ESpc sets the state, and the group codes that follow fill a
''' scratch array until a closing code writes one vbCr-separated record. Afterwards it copies block
''' contents into each insert, drops geometry owned by {BLKREFS blocks, scales by the $EXTMAX
''' extents and sorts segments by direction into a DfData.
''' </summary>
Module Module1
    ''' <summary>
    ''' On an empty path it shows a message and returns a default DfData whose arrays are Nothing
    ''' and extents 0, so callers must check before using the arrays. Group code lines are compared
    ''' untrimmed, as in " 10", so the file must pad codes to three characters; keywords go through
    ''' ESpc and may differ in case, width or surrounding spaces.
    ''' </summary>
    Public Function ReadData(ByVal File As String) As DfData
        If File = "" Then
            MsgBox("ファイルが選択されていません。")
            Exit Function
        End If
        ' Uses the fixed file number 1, which must not already be open; the open sits outside the
        ' Try, so a failed open leaves nothing to close.
        FileOpen(1, File, OpenMode.Input)
        Dim tTxtData As String
        ' Both record buffers get the file length in bytes plus one slots; each record needs
        ' several lines of input, so the counters cannot outgrow them.
        Dim tDfDatao(LOF(1)) As String
        Dim tDfData As DfData
        Dim tDfBlkData() As String
        Dim tDfInsData() As String
        Dim tDfTextData() As String
        Dim tDfLineData() As String
        Dim tDfData2(LOF(1)) As String
        Dim tDfData3() As String
        Dim tTxtData2() As String
        Dim tPos As Double
        Dim tBlkLoc As String
        Dim tAng As Double
        Dim tDyo As Double
        Dim tCnt As Integer
        Dim tCntTxt As Integer
        Dim tCntBlk As Integer
        Dim tCntLn As Integer
        Dim tPos1 As Double
        Dim tPos2 As Double
        Dim tPos3 As Integer
        Dim tPos4 As Integer
        Dim tI As Integer
        Dim tNo As Integer
        Dim tDfL As Integer
        Dim tVJust As Double
        Dim tHJust As Double
        Dim tMember() As String
        Dim tLwp_x As String
        Dim tLwp_y As String
        Dim tLwp_xx() As String
        Dim tLwp_yy() As String
        ' tCnt is the parser state: 0 idle, 1 header extents, 2 and 3 block records, 4 and 5
        ' texts, 6 and 7 lines, 8 and 9 inserts, 10 polylines. tCntBlk and tCntLn count the
        ' records written to tDfDatao and tDfData2.
        tCnt = 0
        tCntTxt = 0
        tCntBlk = 0
        tCntLn = 0
        ' Finally closes file number 1 even when a read fails.
        Try
        ' Each pass reads one line; the keyword check may switch state, then the state's handler
        ' reads the same raw line as a group code and pulls its value with Input, so values read
        ' there never reach the keyword check. Any other line equal to a keyword, including the
        ' value of a code no handler reads, also switches state.
        Do Until EOF(1)
            tTxtData = LineInput(1)
            Select Case ESpc(tTxtData)
                Case "$EXTMAX"
                    tCnt = 1
                ' Moves a text or line into its coordinate state the same way ACDBTEXT and
                ' ACDBLINE do.
                Case "_0-0_"
                    Select Case tCnt
                        Case 4
                            tCnt = 5
                        Case 6
                            tCnt = 7
                    End Select
                Case "BLOCK_RECORD"
                    tCnt = 2
                    ' Slot 0 will hold the block record handle, slot 1 its name.
                    ReDim tTxtData2(1)
                Case "ACDBBLOCKTABLERECORD"
                    If tCnt = 2 Then tCnt = 3
                Case "{BLKREFS"
                    If tCnt = 3 Then
                        ' Records only the handle, as "Blk:" then handle; these handles decide
                        ' which owned records are removed at the end.
                        tDfDatao(tCntBlk) = "Blk:" + vbCr + tTxtData2(0) + vbCr
                        tCntBlk = tCntBlk + 1
                        tCnt = 0
                    End If
                Case "TEXT"
                    tCnt = 4
                    ' Slots: 0 owner, 1 and 2 first point, 3 height, 4 string, 5 and 6 second
                    ' point, 7 width factor, 8 rotation, 9 and 10 the justification codes 72 and
                    ' 73.
                    ReDim tTxtData2(10)
                    ' Group 41, the width factor, is 1 when it is left out.
                    tTxtData2(7) = "1"
                Case "MTEXT"
                    tCnt = 4
                    ReDim tTxtData2(10)
                ' Only after TEXT or MTEXT, so attributes, which also carry AcDbText, are skipped.
                Case "ACDBTEXT"
                    If tCnt = 4 Then tCnt = 5
                Case "ACDBMTEXT"
                    If tCnt = 4 Then tCnt = 5
                Case "LINE"
                    tCnt = 6
                    ReDim tTxtData2(4)
                Case "ACDBLINE"
                    ' Unlike the text and block record markers, this switch does not check the
                    ' previous state.
                    tCnt = 7
                Case "INSERT"
                    tCnt = 8
                    ' Slots: 0 handle, 1 block name, 2 and 3 insertion point, 4 and 5 x and y
                    ' scale.
                    ReDim tTxtData2(5)
                    ' Scales 41 and 42 are 1 when they are left out.
                    tTxtData2(4) = "1"
                    tTxtData2(5) = "1"
                Case "ACDBBLOCKREFERENCE"
                    tCnt = 9
                Case "LWPOLYLINE"
                    tCnt = 10
                    ' Slot 0 holds the owner; vertices accumulate in tLwp_x and tLwp_y as
                    ' comma-terminated lists, emptied here for each new polyline.
                    ReDim tTxtData2(0)
                    Erase tLwp_xx
                    Erase tLwp_yy
                    tLwp_x = ""
                    tLwp_y = ""
            End Select
            Select Case tCnt
                Case 1
                    Select Case tTxtData
                        Case " 10"
                            Input(1, tTxtData)
                            ' Xmax and Ymax are Long, so the extents are rounded to whole units;
                            ' only these maxima are used later, so 0 to Xmax and 0 to Ymax map
                            ' onto 0 to 1000.
                            tDfData.Xmax = Val(tTxtData)
                        Case " 20"
                            Input(1, tTxtData)
                            tDfData.Ymax = Val(tTxtData)
                            tCnt = 0
                    End Select
                Case 2
                    Select Case tTxtData
                        Case "  5"
                            Input(1, tTxtData)
                            ' Group 5 is the block record handle, kept until the name arrives.
                            tTxtData2(0) = tTxtData
                    End Select
                Case 3
                    Select Case tTxtData
                        Case "  2"
                            Input(1, tTxtData)
                            tTxtData2(1) = tTxtData
                            ' Layout after Split on vbCr: 0 Blk:, 1 Loc:, 2 handle, 3 Bna:, 4
                            ' name. The state stays 3, so until another keyword each further group
                            ' 2 adds another record with the same handle.
                            tDfData2(tCntLn) = "Blk:" + vbCr + "Loc:" + vbCr + tTxtData2(0) + vbCr + "Bna:" + vbCr + tTxtData2(1) + vbCr
                            tCntLn = tCntLn + 1
                    End Select
                Case 4
                    Select Case tTxtData
                        Case "  5"
                            ' Reads the handle value, the next code line and its value, keeping
                            ' the third; that value is later compared with block record handles,
                            ' so it stands for the entity's owner.
                            For tI = 1 To 3
                                Input(1, tTxtData)
                            Next
                            tTxtData2(0) = tTxtData
                    End Select
                Case 5
                    Select Case tTxtData
                        Case " 10"
                            Input(1, tTxtData)
                            tTxtData2(1) = tTxtData
                        Case " 20"
                            Input(1, tTxtData)
                            tTxtData2(2) = tTxtData
                        Case " 40"
                            Input(1, tTxtData)
                            tTxtData2(3) = tTxtData
                        Case "  1"
                            ' The whole line, because Input would stop at a comma in the text.
                            tTxtData = LineInput(1)
                            tTxtData2(4) = tTxtData
                        Case " 11"
                            Input(1, tTxtData)
                            tTxtData2(5) = tTxtData
                        Case " 21"
                            Input(1, tTxtData)
                            tTxtData2(6) = tTxtData
                        Case " 41"
                            Input(1, tTxtData)
                            tTxtData2(7) = tTxtData
                        Case " 50"
                            Input(1, tTxtData)
                            tTxtData2(8) = tTxtData
                        Case " 72"
                            Input(1, tTxtData)
                            tTxtData2(9) = tTxtData
                        Case " 73"
                            Input(1, tTxtData)
                            tTxtData2(10) = tTxtData
                        ' A group 0 ends the text. Its box is estimated with each character as
                        ' wide as the height times the width factor, and the centre is stepped
                        ' from an alignment point.
                        Case "  0"
                            'キーが見つかりました。
                            'Text
                            tAng = 3.14 / 180
                            'X座標の原点からの幅
                            tPos2 = Val(tTxtData2(3)) * Val(tTxtData2(7)) * Len(tTxtData2(4)) / 2
                            'Y座標の原点からの幅
                            tPos1 = Val(tTxtData2(3)) / 2
                            ' tPos is the half diagonal and tDyo its angle in degrees. Example:
                            ' height 10, width factor 1 and string ABCD give half width 20, half
                            ' height 5, tPos about 20.62 and tDyo about 14.04; with rotation 0 and
                            ' both codes 0 the centre is the first point plus (20, 5). tAng uses
                            ' 3.14, as tDyo does, so the two cancel for the diagonal.
                            tPos = Math.Sqrt(tPos2 ^ 2 + tPos1 ^ 2)
                            ' An empty string or an MTEXT without group 41 makes the half width 0.
                            ' This guard avoids dividing by zero, and the offset then points
                            ' straight along the rotation.
                            If tPos2 = 0 Then
                                tDyo = 0
                            Else
                                tDyo = Math.Atan(tPos1 / tPos2) / 3.14 * 180
                            End If
                            'Textのデータ補正
                            tHJust = Val(tTxtData2(9))
                            ' tHJust is group 72 and tVJust group 73. Every branch ends with tPos2
                            ' and tPos1 holding the estimated centre of the text.
                            If tHJust = 0 Then
                                ' With 72 = 0 the text runs rightwards from its anchor. 73 values
                                ' 0 and 1 step along the diagonal from the first point; 2 steps
                                ' half a width from the second point; 3 steps down the mirrored
                                ' diagonal from the second point, which then sits at the top left.
                                tVJust = Val(tTxtData2(10))
                                If tVJust = 0 Then
                                    tDyo = Val(tTxtData2(8)) + tDyo
                                    tPos2 = Math.Cos(tAng * tDyo) * tPos + Val(tTxtData2(1))
                                    tPos1 = Math.Sin(tAng * tDyo) * tPos + Val(tTxtData2(2))
                                ElseIf tVJust = 1 Then
                                    tDyo = Val(tTxtData2(8)) + tDyo
                                    tPos2 = Math.Cos(tAng * tDyo) * tPos + Val(tTxtData2(1))
                                    tPos1 = Math.Sin(tAng * tDyo) * tPos + Val(tTxtData2(2))
                                ElseIf tVJust = 2 Then
                                    tDyo = Val(tTxtData2(8))
                                    ' tPos1 is computed first because the next line overwrites
                                    ' tPos2, which still holds the half width used here.
                                    tPos1 = Math.Sin(tAng * tDyo) * tPos2 + Val(tTxtData2(6))
                                    tPos2 = Math.Cos(tAng * tDyo) * tPos2 + Val(tTxtData2(5))
                                ElseIf tVJust = 3 Then
                                    tDyo = 360 - tDyo + Val(tTxtData2(8))
                                    tPos2 = Math.Cos(tAng * tDyo) * tPos + Val(tTxtData2(5))
                                    tPos1 = Math.Sin(tAng * tDyo) * tPos + Val(tTxtData2(6))
                                End If
                            ElseIf tHJust = 1 Then
                                tVJust = Val(tTxtData2(10))
                                If tVJust = 0 Then
                                    ' When centred, the anchor is the second point and only half
                                    ' the height is stepped: up (rotation plus 90) for 73 = 0,
                                    ' down (plus 270) for 73 = 3, none for 73 = 2; 73 = 1 reuses
                                    ' the bottom-left step from the first point.
                                    tDyo = Val(tTxtData2(8)) + 90
                                    tPos2 = Math.Cos(tAng * tDyo) * tPos1 + Val(tTxtData2(5))
                                    tPos1 = Math.Sin(tAng * tDyo) * tPos1 + Val(tTxtData2(6))
                                ElseIf tVJust = 1 Then
                                    tDyo = Val(tTxtData2(8)) + tDyo
                                    tPos2 = Math.Cos(tAng * tDyo) * tPos + Val(tTxtData2(1))
                                    tPos1 = Math.Sin(tAng * tDyo) * tPos + Val(tTxtData2(2))
                                ElseIf tVJust = 2 Then
                                    tPos2 = Val(tTxtData2(5))
                                    tPos1 = Val(tTxtData2(6))
                                ElseIf tVJust = 3 Then
                                    tDyo = Val(tTxtData2(8)) + 270
                                    tPos2 = Val(tTxtData2(5)) + Math.Cos(tAng * tDyo) * tPos1
                                    tPos1 = Val(tTxtData2(6)) + Math.Sin(tAng * tDyo) * tPos1
                                End If
                            ElseIf tHJust = 2 Then
                                tVJust = Val(tTxtData2(10))
                                If tVJust = 0 Then
                                    ' For right alignment the steps from the second point go
                                    ' leftwards: 180 minus the diagonal points up and left, 180
                                    ' plus it down and left.
                                    tDyo = 180 - tDyo + Val(tTxtData2(8))
                                    tPos2 = Math.Cos(tAng * tDyo) * tPos + Val(tTxtData2(5))
                                    tPos1 = Math.Sin(tAng * tDyo) * tPos + Val(tTxtData2(6))
                                ElseIf tVJust = 1 Then
                                    tDyo = Val(tTxtData2(8)) + tDyo
                                    tPos2 = Math.Cos(tAng * tDyo) * tPos + Val(tTxtData2(1))
                                    tPos1 = Math.Sin(tAng * tDyo) * tPos + Val(tTxtData2(2))
                                ElseIf tVJust = 2 Then
                                    tDyo = 180 + Val(tTxtData2(8))
                                    ' Same order as the middle-left case: tPos1 reads the half
                                    ' width before tPos2 is replaced; adding 180 turns the step to
                                    ' the left.
                                    tPos1 = Math.Sin(tAng * tDyo) * tPos2 + Val(tTxtData2(6))
                                    tPos2 = Math.Cos(tAng * tDyo) * tPos2 + Val(tTxtData2(5))
                                ElseIf tVJust = 3 Then
                                    tDyo = Val(tTxtData2(8)) + tDyo + 180
                                    tPos2 = Val(tTxtData2(5)) + Math.Cos(tAng * tDyo) * tPos
                                    tPos1 = Val(tTxtData2(6)) + Math.Sin(tAng * tDyo) * tPos
                                End If
                            ElseIf tHJust = 3 Then
                                ' For codes 3 and 5 the half width is half the x distance between
                                ' the two points instead of the character estimate, tPos1 still
                                ' being half the height, and the step from the first point adds no
                                ' rotation. Example: points at x 0 and 40 with height 10 give half
                                ' width 20 and a centre at the first point plus (20, 5).
                                tPos2 = Math.Abs((Val(tTxtData2(1)) - Val(tTxtData2(5)))) / 2
                                tPos = Math.Sqrt(tPos2 ^ 2 + tPos1 ^ 2)
                                If tPos2 = 0 Then
                                    tDyo = 0
                                Else
                                    tDyo = Math.Atan(tPos1 / tPos2) / 3.14 * 180
                                End If
                                tPos2 = Math.Cos(tAng * tDyo) * tPos + Val(tTxtData2(1))
                                tPos1 = Math.Sin(tAng * tDyo) * tPos + Val(tTxtData2(2))
                            ElseIf tHJust = 4 Then
                                ' Code 4 takes the second point itself as the centre.
                                tPos2 = Val(tTxtData2(5))
                                tPos1 = Val(tTxtData2(6))
                            ElseIf tHJust = 5 Then
                                tPos2 = Math.Abs((Val(tTxtData2(1)) - Val(tTxtData2(5)))) / 2
                                tPos = Math.Sqrt(tPos2 ^ 2 + tPos1 ^ 2)
                                If tPos2 = 0 Then
                                    tDyo = 0
                                Else
                                    tDyo = Math.Atan(tPos1 / tPos2) / 3.14 * 180
                                End If
                                tPos2 = Math.Cos(tAng * tDyo) * tPos + Val(tTxtData2(1))
                                tPos1 = Math.Sin(tAng * tDyo) * tPos + Val(tTxtData2(2))
                            End If
                            ' A 72 outside 0 to 5, or a 73 outside 0 to 3 under 72 values 0 to 2,
                            ' matches no branch and reaches here with half width and half height
                            ' instead of a point. Layout after Split: 1 string, 3 x, 5 y, 7 owner.
                            tDfData2(tCntLn) = "Text:" & vbCr & tTxtData2(4) & vbCr & "Xr:" & vbCr & tPos2 & vbCr & "Yr:" & vbCr & tPos1 & vbCr & "Loc:" & vbCr & tTxtData2(0) & vbCr
                            tCntLn = tCntLn + 1
                            tCnt = 0
                    End Select
                Case 6
                    Select Case tTxtData
                        Case "  5"
                            For tI = 1 To 3
                                Input(1, tTxtData)
                            Next
                            tTxtData2(0) = tTxtData
                    End Select
                Case 7
                    Select Case tTxtData
                        Case " 10"
                            Input(1, tTxtData)
                            tTxtData2(1) = tTxtData
                        Case " 20"
                            Input(1, tTxtData)
                            tTxtData2(2) = tTxtData
                        Case " 11"
                            Input(1, tTxtData)
                            tTxtData2(3) = tTxtData
                        Case " 21"
                            Input(1, tTxtData)
                            tTxtData2(4) = tTxtData
                            ' Written when group 21 arrives, so a LINE without 21 writes nothing.
                            ' Layout after Split: 1 to 4 are x1, y1, x2, y2 and 6 the owner.
                            tDfData2(tCntLn) = "Line:" + vbCr + tTxtData2(1) + vbCr + tTxtData2(2) + vbCr + tTxtData2(3) + vbCr + tTxtData2(4) + vbCr + "Loc:" + vbCr + tTxtData2(0) + vbCr
                            tCntLn = tCntLn + 1
                            tCnt = 0
                    End Select
                Case 8
                    Select Case tTxtData
                        Case "  5"
                            Input(1, tTxtData)
                            ' Unlike TEXT, LINE and LWPOLYLINE, only the value right after group 5
                            ' is kept; this Loc field is not read again.
                            tTxtData2(0) = tTxtData
                    End Select
                Case 9
                    Select Case tTxtData
                        Case "  2"
                            Input(1, tTxtData)
                            tTxtData2(1) = tTxtData
                        Case " 10"
                            Input(1, tTxtData)
                            tTxtData2(2) = tTxtData
                        Case " 20"
                            Input(1, tTxtData)
                            tTxtData2(3) = tTxtData
                        Case " 41"
                            Input(1, tTxtData)
                            tTxtData2(4) = tTxtData
                        Case " 42"
                            Input(1, tTxtData)
                            tTxtData2(5) = tTxtData
                        Case "  0"
                            ' The record is written when the next entity starts. Insert layout:
                            ' fields 4 name, 5 and 6 insertion point, 7 and 8 scales.
                            tDfData2(tCntLn) = "Ins:" + vbCr + "Loc:" + vbCr + tTxtData2(0) + vbCr + "Bna:" + vbCr + tTxtData2(1) + vbCr + tTxtData2(2) + vbCr + tTxtData2(3) + vbCr + tTxtData2(4) + vbCr + tTxtData2(5) + vbCr
                            tCntLn = tCntLn + 1
                            tCnt = 0
                    End Select
                Case 10
                    Select Case tTxtData
                        Case "  5"
                            For tI = 1 To 3
                                Input(1, tTxtData)
                            Next
                            tTxtData2(0) = tTxtData
                        Case " 10"
                            Input(1, tTxtData)
                            ' Each coordinate is appended with a trailing comma, so each list is
                            ' always comma-terminated.
                            tLwp_x = tLwp_x & tTxtData & ","
                        Case " 20"
                            Input(1, tTxtData)
                            tLwp_y = tLwp_y & tTxtData & ","
                        Case "  0"
                            ' Three vertices give "0,10,20,"; Split yields four parts with an
                            ' empty last one, UBound 3, and the loop to UBound - 2 writes two
                            ' segments, 0 to 10 and 10 to 20. Unequal x and y counts write
                            ' nothing, and no segment joins the last vertex back to the first.
                            tLwp_xx = Split(tLwp_x, ",")
                            tLwp_yy = Split(tLwp_y, ",")
                            If UBound(tLwp_xx) = UBound(tLwp_yy) Then
                                For tI = 0 To UBound(tLwp_xx) - 2
                                    tDfData2(tCntLn) = "Line:" + vbCr + tLwp_xx(tI) + vbCr + tLwp_yy(tI) + vbCr + tLwp_xx(tI + 1) + vbCr + tLwp_yy(tI + 1) + vbCr + "Loc:" + vbCr + tTxtData2(0) + vbCr
                                    tCntLn = tCntLn + 1
                                Next
                            End If
                            ' Emptied so the next polyline starts from empty lists; the next
                            ' keyword's ReDim recreates the scratch array.
                            tTxtData2 = Nothing
                            tLwp_xx = Nothing
                            tLwp_yy = Nothing
                            tLwp_x = ""
                            tLwp_y = ""
                            tCnt = 0
                    End Select
            End Select
        Loop
        Finally
        FileClose(1)
        End Try
        ' Filter keeps elements that contain the tag anywhere, so slots never written are dropped
        ' along with records of other kinds.
        tDfBlkData = Filter(tDfData2, "Blk:", True, vbBinaryCompare)
        tDfInsData = Filter(tDfData2, "Ins:", True, vbBinaryCompare)
        tDfTextData = Filter(tDfData2, "Text:", True, vbBinaryCompare)
        ' Texts go into an array with 30000 more slots so that texts copied from block inserts can
        ' be appended after them. tCntTxt is the next free slot.
        ReDim tDfData3(UBound(tDfTextData) + 30000)
        For tI = 0 To UBound(tDfTextData)
            tDfData3(tI) = tDfTextData(tI)
        Next
        tCntTxt = UBound(tDfTextData) + 1

        ' tDfTextData is reused for the line records; ReDim without Preserve empties tDfData2
        ' before the lines are put back, leaving 30000 free slots for copies.
        tDfTextData = Filter(tDfData2, "Line:", True, vbBinaryCompare)
        ReDim tDfData2(UBound(tDfTextData) + 30000)
        For tI = 0 To UBound(tDfTextData)
            tDfData2(tI) = tDfTextData(tI)
        Next
        tCntLn = UBound(tDfTextData) + 1

        For tI = 0 To UBound(tDfInsData)
            'Ins情報をDfData2に変換
            tTxtData2 = Split(tDfInsData(tI), vbCr)
            ' Insert field 4 is the block name, matched with vbCr on both sides so only whole
            ' names match; block record field 2 is the handle that owned texts and lines carry as
            ' Loc.
            tDfTextData = Filter(tDfBlkData, "Bna:" & vbCr & tTxtData2(4) & vbCr, True, vbBinaryCompare)
            ' An insert whose block has no record adds nothing; when several records match, only
            ' the first is used.
            If UBound(tDfTextData) <> -1 Then
                tDfTextData = Split(tDfTextData(0), vbCr)
                ' tBlkLoc ends in vbCr so one handle cannot match another that merely starts with
                ' it.
                tBlkLoc = "Loc:" + vbCr & tDfTextData(2) & vbCr
                'Text
                tDfTextData = Filter(tDfData3, tBlkLoc, True, vbBinaryCompare)
                If UBound(tDfTextData) <> -1 Then
                    For tNo = 0 To UBound(tDfTextData)
                        tMember = Split(tDfTextData(tNo), vbCr)
                        ' Each owned text is copied with x times the x scale plus the insertion x,
                        ' likewise for y, and without a Loc field; (2, 3) under an insert at (100,
                        ' 50) with scales 2 and 1 becomes (104, 53). Only scale and offset are
                        ' applied.
                        tDfData3(tCntTxt) = "Text:" & vbCr & tMember(1) & vbCr & "Xr:" & vbCr & Val(tMember(3)) * Val(tTxtData2(7)) + Val(tTxtData2(5)) & vbCr & "Yr:" & vbCr & Val(tMember(5)) * Val(tTxtData2(8)) + Val(tTxtData2(6)) & vbCr
                        tCntTxt = tCntTxt + 1

                        ' The check runs after the increment and stops at the last slot.
                        ' End stops the whole application.
                        If tCntTxt = UBound(tDfData3) Then
                            MsgBox("ERR")
                            End
                        End If
                    Next
                End If

                ' The search runs on a snapshot, so lines appended in this loop are not searched
                ' again; copies carry no Loc, so later inserts never pick them up.
                tDfTextData = Filter(tDfData2, tBlkLoc, True, vbBinaryCompare)
                If UBound(tDfTextData) <> -1 Then
                    For tNo = 0 To UBound(tDfTextData)
                        tMember = Split(tDfTextData(tNo), vbCr)
                        ' Both ends of each owned line are scaled and shifted the same way, and
                        ' the copy has no Loc field.
                        tDfData2(tCntLn) = "Line:" & vbCr & Val(tMember(1)) * Val(tTxtData2(7)) + Val(tTxtData2(5)) & vbCr & Val(tMember(2)) * Val(tTxtData2(8)) + Val(tTxtData2(6)) & vbCr & Val(tMember(3)) * Val(tTxtData2(7)) + Val(tTxtData2(5)) & vbCr & Val(tMember(4)) * Val(tTxtData2(8)) + Val(tTxtData2(6)) & vbCr
                        tCntLn = tCntLn + 1

                        ' Same limit as for texts: stops once tCntLn reaches the last slot.
                        If tCntLn = UBound(tDfData2) Then
                            MsgBox("ERR")
                            End
                        End If
                    Next
                End If
            End If
        Next

        ' These filters drop the unused slots, leaving only the records written.
        tDfData3 = Filter(tDfData3, "Text:", True, vbBinaryCompare)
        tDfData2 = Filter(tDfData2, "Line:", True, vbBinaryCompare)
        tDfDatao = Filter(tDfDatao, "Blk:", True, vbBinaryCompare)
        For tI = 0 To UBound(tDfDatao)
            ' Field 1 of a {BLKREFS record is its handle.
            tTxtData2 = Split(tDfDatao(tI), vbCr)
            ' Drops every record owned by a {BLKREFS block. This leaves model geometry and the
            ' copies made from inserts.
            tDfData3 = Filter(tDfData3, "Loc:" & vbCr & tTxtData2(1) & vbCr, False, vbBinaryCompare)
            tDfData2 = Filter(tDfData2, "Loc:" & vbCr & tTxtData2(1) & vbCr, False, vbBinaryCompare)
        Next
        ' Texts are mapped to the grid as Int(x / Xmax * 1000) and 1000 minus Int(y / Ymax *
        ' 1000), so y grows downwards; with extents 420 by 297 a text at (210, 74.25) becomes
        ' (500, 750). The rebuilt record drops Loc.
        For tI = 0 To UBound(tDfData3)
            '文字列のブレークポイント設定
            tTxtData2 = Split(tDfData3(tI), vbCr)
            '文字座標のXn,Yn 設定
            tDfData3(tI) = "Text:" & vbCr & tTxtData2(1) & vbCr & "Xr:" & vbCr & Int((Val(tTxtData2(3)) / tDfData.Xmax) * 1000) & vbCr & "Yr:" & vbCr & 1000 - Int((Val(tTxtData2(5)) / tDfData.Ymax) * 1000) & vbCr
        Next
        'Lineのブレークポイント及び座標設定

        For tI = 0 To UBound(tDfData2)
            'ブレークポイント設定
            tTxtData2 = Split(tDfData2(tI), vbCr)


            'ブレークポインタ座標設定
            Select Case tDfL
                Case 2
                    tDfData2(tI) = "Line:" & vbCr & Int((Val(tTxtData2(1)) / tDfData.Xmax) * 1000) & vbCr & Int((Val(tTxtData2(2)) / tDfData.Ymax) * 1000) & vbCr & Int((Val(tTxtData2(3)) / tDfData.Xmax) * 1000) & vbCr & Int((Val(tTxtData2(4)) / tDfData.Ymax) * 1000) & vbCr
                Case Else
                    ' Both ends are scaled and flipped as texts are, giving records of just four
                    ' coordinates, fields 1 to 4 after Split.
                    tDfData2(tI) = "Line:" & vbCr & Int((Val(tTxtData2(1)) / tDfData.Xmax) * 1000) & vbCr & (1000 - Int((Val(tTxtData2(2)) / tDfData.Ymax) * 1000)) & vbCr & Int((Val(tTxtData2(3)) / tDfData.Xmax) * 1000) & vbCr & (1000 - Int((Val(tTxtData2(4)) / tDfData.Ymax) * 1000)) & vbCr
            End Select
        Next

        ' With no lines a single zero-length line at the origin is used, so the arrays below get
        ' an element; being both vertical and horizontal it ends up in XrLine and in YrLine as
        ' "Rg:", 0, 0, 0.
        If UBound(tDfData2) = -1 Then
            ReDim tDfData2(0)
            tDfData2(0) = "Line:" + vbCr + "0" + vbCr + "0" + vbCr + "0" + vbCr + "0" + vbCr
        End If

        ' Each line gets a slot in both arrays; slots of lines that are neither vertical nor
        ' horizontal stay Nothing until the filters below.
        ReDim tDfTextData(UBound(tDfData2))
        ReDim tDfLineData(UBound(tDfData2))
        tCntLn = 0
        For tI = 0 To UBound(tDfData2)
            tTxtData2 = Split(tDfData2(tI), vbCr)
            ' The grid values become Integer and each axis is ordered on its own, so x1 is at most
            ' x2 and y1 at most y2, giving low-to-high ranges for the records below.
            tPos3 = tTxtData2(1)
            tPos4 = tTxtData2(3)
            If tPos3 > tPos4 Then
                tTxtData2(1) = tPos4
                tTxtData2(3) = tPos3
            End If
            tPos3 = tTxtData2(2)
            tPos4 = tTxtData2(4)
            If tPos3 > tPos4 Then
                tTxtData2(2) = tPos4
                tTxtData2(4) = tPos3
            End If
            '座標が前後する場合は左を小さい値にする
            If UBound(tTxtData2) >= 4 Then
                ' A segment counts as vertical when its x ends are equal, or differ by exactly 1
                ' while its y ends differ, which absorbs the flooring of the grid mapping.
                ' Example: (100, 700) to (100, 250) becomes "Rg:", 100, 250, 700, with no trailing
                ' vbCr.
                If Val(tTxtData2(1)) = Val(tTxtData2(3)) Then
                    tDfTextData(tI) = "Rg:" & vbCr & tTxtData2(1) & vbCr & tTxtData2(2) & vbCr & tTxtData2(4)
                ElseIf Val(tTxtData2(1)) + 1 = Val(tTxtData2(3)) Or Val(tTxtData2(1)) - 1 = Val(tTxtData2(3)) Then
                    If Val(tTxtData2(2)) <> Val(tTxtData2(4)) Then
                        tDfTextData(tI) = "Rg:" & vbCr & tTxtData2(1) & vbCr & tTxtData2(2) & vbCr & tTxtData2(4)
                    End If
                End If
                ' The horizontal test mirrors it and keys the record by y, then x low and x high;
                ' a point or a one-step diagonal passes both tests and lands in both arrays.
                If Val(tTxtData2(2)) = Val(tTxtData2(4)) Then
                    'X軸の時
                    tDfLineData(tI) = "Rg:" + vbCr + tTxtData2(2) + vbCr + tTxtData2(1) + vbCr + tTxtData2(3)
                ElseIf Val(tTxtData2(2)) + 1 = Val(tTxtData2(4)) Or Val(tTxtData2(2)) - 1 = Val(tTxtData2(4)) Then
                    If Val(tTxtData2(1)) <> Val(tTxtData2(3)) Then
                        'Y軸の時
                        tDfLineData(tI) = "Rg:" + vbCr + tTxtData2(2) + vbCr + tTxtData2(1) + vbCr + tTxtData2(3)
                    End If
                End If
            End If
        Next
        ' Every written Rg record contains vbCr, so filtering on it removes just the empty slots.
        tDfTextData = Filter(tDfTextData, vbCr, True, vbBinaryCompare)
        tDfLineData = Filter(tDfLineData, vbCr, True, vbBinaryCompare)
        ' Text takes the grid texts; XrLine receives the horizontal segments from tDfLineData and
        ' YrLine the vertical ones from tDfTextData.
        ReDim tDfData.Text(UBound(tDfData3))
        For tI = 0 To UBound(tDfData3)
            tDfData.Text(tI) = tDfData3(tI)
        Next
        'DfData.XrLine
        ReDim tDfData.XrLine(UBound(tDfLineData))
        For tI = 0 To UBound(tDfLineData)
            tDfData.XrLine(tI) = tDfLineData(tI)
        Next
        'DfData.YrLine
        ReDim tDfData.YrLine(UBound(tDfTextData))
        For tI = 0 To UBound(tDfTextData)
            tDfData.YrLine(tI) = tDfTextData(tI)
        Next
        Return tDfData
    End Function
    ''' <summary>
    ''' Normalises a line for keyword comparison: trims spaces, turns full-width characters narrow
    ''' and upper-cases, so " acdbtext " compares equal to "ACDBTEXT". With no As clause it returns
    ''' Object.
    ''' </summary>
    Public Function ESpc(ByVal Data As String)
        ESpc = Trim(Data)
        ESpc = StrConv(ESpc, vbNarrow)
        ESpc = StrConv(ESpc, vbUpperCase)
    End Function

    ''' <summary>
    ''' Result of ReadData. Text records are "Text:", string, "Xr:", x, "Yr:", y on the 0 to 1000
    ''' grid; XrLine records are "Rg:", y, x low, x high and YrLine records "Rg:", x, y low, y high,
    ''' fields split by vbCr. Xmax and Ymax hold the $EXTMAX extents used for scaling.
    ''' </summary>
    Public Structure DfData
        Dim Text() As String
        Dim XrLine() As String
        Dim YrLine() As String
        Dim Xmax As Long
        Dim Ymax As Long
    End Structure
End Module
