''' <summary>
''' Shows the shared FilType entries as a ten-column checkable list and writes them back when the
''' form closes. ReDrow clears the list, rebuilds the columns and parses each tab-separated entry
''' into a row, and it runs on load and again after each edit. Editing happens in FrmChgSeg, which
''' gets the selected row index through SettingData while this form is hidden. On load, the Version
''' string decides whether the edit menu item is disabled.
''' </summary>
Public Class Form3

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化処理を InitializeComponent() 呼び出しの後に追加します。

    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the two Plus values leave MenuItem1 in its existing state; every other Version
        ' value disables it.
        Select Case Version
            Case "Basic(試用中)"
                MenuItem1.Enabled = False
            Case "Plus(試用中)"

            Case "Basic"
                MenuItem1.Enabled = False
            Case "Plus"

            Case Else
                MenuItem1.Enabled = False
        End Select
        Call ReDrow()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim SK As New FrmChgSeg
        If ListView1.SelectedItems.Count <> 0 Then
            ' The index of the first selected row goes to FrmChgSeg through the shared
            ' SettingData; with nothing selected the click does nothing.
            SettingData = ListView1.SelectedItems.Item(0).Index
            Me.Hide()
            SK.ShowDialog()
            SK.Dispose()
            Me.Show()
            ' Rebuilds the rows from FilType so the list shows its state after the dialog.
            Call ReDrow()
        End If

    End Sub

    Private Sub Form3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the list filling the form, with fixed margins of 23 pixels across and 55 down.
        ListView1.Width = Me.Width - 23
        ListView1.Height = Me.Height - 55
    End Sub
    Private Sub ReDrow()
        Dim j As Integer
        With ListView1
            .Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .CheckBoxes = True
            With .Columns()
                .Add("名称", 120, HorizontalAlignment.Left)
                .Add("基準線", 70, HorizontalAlignment.Left)
                .Add("リストタイプ", 80, HorizontalAlignment.Left)
                .Add("空白セル", 60, HorizontalAlignment.Left)
                .Add("同じセル内の優先順位", 140, HorizontalAlignment.Left)
                .Add("キーワードの処理", 100, HorizontalAlignment.Left)
                .Add("同じセル内の区切", 120, HorizontalAlignment.Left)
                .Add("改列", 100, HorizontalAlignment.Left)
                .Add("改行", 100, HorizontalAlignment.Left)
                .Add("出力先", 100, HorizontalAlignment.Left)
            End With


            Dim Fild() As String
            Dim Itm As ListViewItem
            For j = 0 To UBound(FilType)
                ' Each entry holds eleven tab-separated fields: ten column texts followed by the
                ' check state, which CBool turns into the row's check box.
                Fild = Split(FilType(j), vbTab)
                Itm = New ListViewItem(Fild(0))
                .Items.Add(Itm)
                With Itm.SubItems
                    .Add(Fild(1))
                    .Add(Fild(2))
                    .Add(Fild(3))
                    .Add(Fild(4))
                    .Add(Fild(5))
                    .Add(Fild(6))
                    .Add(Fild(7))
                    .Add(Fild(8))
                    .Add(Fild(9))
                End With
                Itm.Checked = CBool(Fild(10))
            Next
        End With
    End Sub

    Private Sub Form3_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim K As Integer
        Dim H As Integer
        ' Only rows 0 to 9 are written back, so the list must hold at least ten rows and FilType
        ' at least ten slots.
        For K = 0 To 9
            FilType(K) = ""
            For H = 0 To 9
                FilType(K) = FilType(K) + ListView1.Items.Item(K).SubItems(H).Text + vbTab
            Next
            ' Each row becomes ten texts, each followed by a tab, then CStr of the check state,
            ' which is the eleven-field layout ReDrow splits; for example, texts a to j on a
            ' checked row give "a<tab>b…j<tab>True".
            FilType(K) = FilType(K) + CStr(ListView1.Items.Item(K).Checked)
        Next
    End Sub
End Class
