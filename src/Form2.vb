''' <summary>
''' Edits a list of text filters kept in the shared ReigaiData array, along with the FilAll and
''' FilBub flags. On load, each tab-separated entry becomes a checkable list row showing its text
''' and match kind, and the two flags go into two check boxes. The user can add rows, delete them or
''' change their match kind. Button1 is the only handler here that writes the rows and flags back,
''' and it closes the form afterwards.
''' </summary>
Public Class Form2

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化処理を InitializeComponent() 呼び出しの後に追加します。

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckBox1.Checked = FilAll
        CheckBox2.Checked = FilBub
        With ListView1
            .Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .CheckBoxes = True
            With .Columns()
                .Add("テキスト", 120, HorizontalAlignment.Left)
                .Add("種別", 80, HorizontalAlignment.Left)
            End With
            ' An empty ReigaiData has an upper bound of -1; the columns are already built by this
            ' point, so the list just shows no rows.
            If UBound(ReigaiData) = -1 Then Exit Sub
            Dim I As Integer
            Dim P() As String
            Dim Item As ListViewItem
            For I = 0 To UBound(ReigaiData)
                ' Each entry is four tab-separated fields: the text, a marker field that is
                ' skipped, the match kind, and the check state as text CBool can read, for example
                ' "abc<tab>Chack:<tab>完全一致<tab>True".
                P = Split(ReigaiData(I), vbTab)
                Item = New ListViewItem(P(0))
                .Items.Add(Item)
                Item.SubItems.Add(P(2))
                Item.Checked = CBool(P(3))
            Next

        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim J As Integer
        ' With no rows this becomes ReDim to -1, giving the empty array that the load handler
        ' treats as having no entries.
        ReDim ReigaiData(ListView1.Items.Count - 1)
        For J = 0 To UBound(ReigaiData)
            With ListView1.Items.Item(J)
                ' Rebuilds the same four-field layout that the load handler splits, with the fixed
                ' second field and the check state written by CStr as True or False.
                ReigaiData(J) = .SubItems(0).Text + vbTab + "Chack:" + vbTab + .SubItems(1).Text + vbTab + CStr(.Checked)
            End With
        Next
        If CheckBox1.Checked = True Then FilAll = True Else FilAll = False
        If CheckBox2.Checked = True Then FilBub = True Else FilBub = False

        Close()
    End Sub

    Private Sub AddItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddItem.Click
        Dim Tx As String = InputBox("テキストを入力してください", "フィルタの追加")
        ' Cancel and an empty entry both return an empty string, so nothing is added.
        If Tx = "" Then Exit Sub
        ' New filters start as exact matches and are enabled.
        With ListView1.Items.Add(New ListViewItem(Tx))
            .SubItems.Add("完全一致")
            .Checked = True
        End With
    End Sub

    Private Sub DelItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelItem.Click
        With Me.ListView1
            ' Always removes the first selected row, because each removal shrinks SelectedItems
            ' and would shift the indexes in a counting loop.
            Do Until .SelectedItems.Count = 0
                Dim SelectedItem As ListViewItem = .SelectedItems.Item(0)
                SelectedItem.Remove()
            Loop
        End With
    End Sub

    Private Sub All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles All.Click
        Dim idx As Integer
        If Me.Name = "" Then Exit Sub
        For idx = 0 To Me.ListView1.SelectedItems.Count - 1
            Me.ListView1.SelectedItems.Item(idx).SubItems(1).Text = "完全一致"
        Next
    End Sub

    Private Sub Bub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bub.Click
        Dim idx As Integer
        If Me.Name = "" Then Exit Sub
        ' Same as All_Click except for the match kind written into the second column of each
        ' selected row.
        For idx = 0 To Me.ListView1.SelectedItems.Count - 1
            Me.ListView1.SelectedItems.Item(idx).SubItems(1).Text = "部分一致"
        Next
    End Sub
End Class
