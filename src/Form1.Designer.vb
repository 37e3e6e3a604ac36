Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents AllKey As System.Windows.Forms.MenuItem
    Friend WithEvents SingleKey As System.Windows.Forms.MenuItem
    Friend WithEvents DataAllCopy As System.Windows.Forms.MenuItem
    Friend WithEvents DataCopy As System.Windows.Forms.MenuItem
    Friend WithEvents AllAdd As System.Windows.Forms.MenuItem
    Friend WithEvents BubAdd As System.Windows.Forms.MenuItem
    Friend WithEvents Key1 As System.Windows.Forms.MenuItem
    Friend WithEvents Key2 As System.Windows.Forms.MenuItem
    Friend WithEvents Key3 As System.Windows.Forms.MenuItem
    Friend WithEvents Key4 As System.Windows.Forms.MenuItem
    Friend WithEvents Key5 As System.Windows.Forms.MenuItem
    Friend WithEvents Key6 As System.Windows.Forms.MenuItem
    Friend WithEvents Key7 As System.Windows.Forms.MenuItem
    Friend WithEvents Key8 As System.Windows.Forms.MenuItem
    Friend WithEvents Key9 As System.Windows.Forms.MenuItem
    Friend WithEvents Key10 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter1 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter2 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter3 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter4 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter5 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter6 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter7 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter8 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter9 As System.Windows.Forms.MenuItem
    Friend WithEvents Filter10 As System.Windows.Forms.MenuItem
    Friend WithEvents Reigai As System.Windows.Forms.MenuItem
    Friend WithEvents Syousai As System.Windows.Forms.MenuItem
    Friend WithEvents AllData As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents LogNew As System.Windows.Forms.MenuItem
    Friend WithEvents Log1 As System.Windows.Forms.MenuItem
    Friend WithEvents Log2 As System.Windows.Forms.MenuItem
    Friend WithEvents Log3 As System.Windows.Forms.MenuItem
    Friend WithEvents Log4 As System.Windows.Forms.MenuItem
    Friend WithEvents Log5 As System.Windows.Forms.MenuItem
    Friend WithEvents Log6 As System.Windows.Forms.MenuItem
    Friend WithEvents Log7 As System.Windows.Forms.MenuItem
    Friend WithEvents Log8 As System.Windows.Forms.MenuItem
    Friend WithEvents Log9 As System.Windows.Forms.MenuItem
    Friend WithEvents Log10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents CsvFile As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.DataAllCopy = New System.Windows.Forms.MenuItem
        Me.DataCopy = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.AllKey = New System.Windows.Forms.MenuItem
        Me.SingleKey = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Key1 = New System.Windows.Forms.MenuItem
        Me.Key2 = New System.Windows.Forms.MenuItem
        Me.Key3 = New System.Windows.Forms.MenuItem
        Me.Key4 = New System.Windows.Forms.MenuItem
        Me.Key5 = New System.Windows.Forms.MenuItem
        Me.Key6 = New System.Windows.Forms.MenuItem
        Me.Key7 = New System.Windows.Forms.MenuItem
        Me.Key8 = New System.Windows.Forms.MenuItem
        Me.Key9 = New System.Windows.Forms.MenuItem
        Me.Key10 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.AllData = New System.Windows.Forms.MenuItem
        Me.Filter1 = New System.Windows.Forms.MenuItem
        Me.Filter2 = New System.Windows.Forms.MenuItem
        Me.Filter3 = New System.Windows.Forms.MenuItem
        Me.Filter4 = New System.Windows.Forms.MenuItem
        Me.Filter5 = New System.Windows.Forms.MenuItem
        Me.Filter6 = New System.Windows.Forms.MenuItem
        Me.Filter7 = New System.Windows.Forms.MenuItem
        Me.Filter8 = New System.Windows.Forms.MenuItem
        Me.Filter9 = New System.Windows.Forms.MenuItem
        Me.Filter10 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.AllAdd = New System.Windows.Forms.MenuItem
        Me.BubAdd = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.CsvFile = New System.Windows.Forms.MenuItem
        Me.Reigai = New System.Windows.Forms.MenuItem
        Me.Syousai = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.LogNew = New System.Windows.Forms.MenuItem
        Me.Log1 = New System.Windows.Forms.MenuItem
        Me.Log2 = New System.Windows.Forms.MenuItem
        Me.Log3 = New System.Windows.Forms.MenuItem
        Me.Log4 = New System.Windows.Forms.MenuItem
        Me.Log5 = New System.Windows.Forms.MenuItem
        Me.Log6 = New System.Windows.Forms.MenuItem
        Me.Log7 = New System.Windows.Forms.MenuItem
        Me.Log8 = New System.Windows.Forms.MenuItem
        Me.Log9 = New System.Windows.Forms.MenuItem
        Me.Log10 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.ContextMenu = Me.ContextMenu1
        Me.ListView1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(8, 16)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(472, 376)
        Me.ListView1.TabIndex = 0
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.DataAllCopy, Me.DataCopy, Me.MenuItem6, Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem7, Me.MenuItem4})
        '
        'DataAllCopy
        '
        Me.DataAllCopy.Index = 0
        Me.DataAllCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.DataAllCopy.Text = "すべてコピー(A)"
        '
        'DataCopy
        '
        Me.DataCopy.Index = 1
        Me.DataCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.DataCopy.Text = "コピー(C)"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "-"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AllKey, Me.SingleKey})
        Me.MenuItem1.Text = "キーワードに設定"
        '
        'AllKey
        '
        Me.AllKey.Index = 0
        Me.AllKey.Text = "全検索"
        '
        'SingleKey
        '
        Me.SingleKey.Index = 1
        Me.SingleKey.Text = "単独"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Key1, Me.Key2, Me.Key3, Me.Key4, Me.Key5, Me.Key6, Me.Key7, Me.Key8, Me.Key9, Me.Key10})
        Me.MenuItem2.Text = "過去キーワード"
        '
        'Key1
        '
        Me.Key1.Index = 0
        Me.Key1.Text = "1"
        '
        'Key2
        '
        Me.Key2.Index = 1
        Me.Key2.Text = "2"
        '
        'Key3
        '
        Me.Key3.Index = 2
        Me.Key3.Text = "3"
        '
        'Key4
        '
        Me.Key4.Index = 3
        Me.Key4.Text = "4"
        '
        'Key5
        '
        Me.Key5.Index = 4
        Me.Key5.Text = "5"
        '
        'Key6
        '
        Me.Key6.Index = 5
        Me.Key6.Text = "6"
        '
        'Key7
        '
        Me.Key7.Index = 6
        Me.Key7.Text = "7"
        '
        'Key8
        '
        Me.Key8.Index = 7
        Me.Key8.Text = "8"
        '
        'Key9
        '
        Me.Key9.Index = 8
        Me.Key9.Text = "9"
        '
        'Key10
        '
        Me.Key10.Index = 9
        Me.Key10.Text = "10"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AllData, Me.Filter1, Me.Filter2, Me.Filter3, Me.Filter4, Me.Filter5, Me.Filter6, Me.Filter7, Me.Filter8, Me.Filter9, Me.Filter10})
        Me.MenuItem3.Text = "フィルタをかける"
        '
        'AllData
        '
        Me.AllData.Index = 0
        Me.AllData.Text = "全てのデータ"
        '
        'Filter1
        '
        Me.Filter1.Index = 1
        Me.Filter1.Text = "1"
        '
        'Filter2
        '
        Me.Filter2.Index = 2
        Me.Filter2.Text = "2"
        '
        'Filter3
        '
        Me.Filter3.Index = 3
        Me.Filter3.Text = "3"
        '
        'Filter4
        '
        Me.Filter4.Index = 4
        Me.Filter4.Text = "4"
        '
        'Filter5
        '
        Me.Filter5.Index = 5
        Me.Filter5.Text = "5"
        '
        'Filter6
        '
        Me.Filter6.Index = 6
        Me.Filter6.Text = "6"
        '
        'Filter7
        '
        Me.Filter7.Index = 7
        Me.Filter7.Text = "7"
        '
        'Filter8
        '
        Me.Filter8.Index = 8
        Me.Filter8.Text = "8"
        '
        'Filter9
        '
        Me.Filter9.Index = 9
        Me.Filter9.Text = "9"
        '
        'Filter10
        '
        Me.Filter10.Index = 10
        Me.Filter10.Text = "10"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 7
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AllAdd, Me.BubAdd})
        Me.MenuItem4.Text = "例外項目に追加"
        '
        'AllAdd
        '
        Me.AllAdd.Index = 0
        Me.AllAdd.Text = "完全一致"
        '
        'BubAdd
        '
        Me.BubAdd.Index = 1
        Me.BubAdd.Text = "部分一致"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 401)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(488, 16)
        Me.StatusBar1.TabIndex = 1
        Me.StatusBar1.Text = "StatusBar1"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem8, Me.Reigai, Me.Syousai, Me.MenuItem5, Me.MenuItem9})
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 0
        Me.MenuItem8.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CsvFile})
        Me.MenuItem8.Text = "ファイル"
        '
        'CsvFile
        '
        Me.CsvFile.Index = 0
        Me.CsvFile.Text = "保存"
        '
        'Reigai
        '
        Me.Reigai.Index = 1
        Me.Reigai.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftR
        Me.Reigai.Text = "例外編集(R)"
        '
        'Syousai
        '
        Me.Syousai.Index = 2
        Me.Syousai.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftO
        Me.Syousai.Text = "詳細設定(O)"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.LogNew, Me.Log1, Me.Log2, Me.Log3, Me.Log4, Me.Log5, Me.Log6, Me.Log7, Me.Log8, Me.Log9, Me.Log10})
        Me.MenuItem5.Text = "検索"
        '
        'LogNew
        '
        Me.LogNew.Index = 0
        Me.LogNew.Text = "新規"
        '
        'Log1
        '
        Me.Log1.Index = 1
        Me.Log1.Text = ""
        '
        'Log2
        '
        Me.Log2.Index = 2
        Me.Log2.Text = ""
        '
        'Log3
        '
        Me.Log3.Index = 3
        Me.Log3.Text = ""
        '
        'Log4
        '
        Me.Log4.Index = 4
        Me.Log4.Text = ""
        '
        'Log5
        '
        Me.Log5.Index = 5
        Me.Log5.Text = ""
        '
        'Log6
        '
        Me.Log6.Index = 6
        Me.Log6.Text = ""
        '
        'Log7
        '
        Me.Log7.Index = 7
        Me.Log7.Text = ""
        '
        'Log8
        '
        Me.Log8.Index = 8
        Me.Log8.Text = ""
        '
        'Log9
        '
        Me.Log9.Index = 9
        Me.Log9.Text = ""
        '
        'Log10
        '
        Me.Log10.Index = 10
        Me.Log10.Text = ""
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 4
        Me.MenuItem9.Text = "優先表示ON"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(488, 417)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ListView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "DfClip"
        Me.ResumeLayout(False)

    End Sub
End Class
