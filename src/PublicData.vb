''' <summary>
''' Holds the program-wide state that every form and test reads and writes directly: three ten-slot
''' menu item arrays (indexes 0 to 9), three status bar panels, ten filter preset strings, data
''' string arrays, the current filter and file names, Version, two Boolean flags, two integers and
''' the loaded DfData.
''' </summary>
Module PublicData
    'メニュー項目
    Public KeyLog(9) As MenuItem
    Public KenLog(9) As MenuItem
    Public Filtr(9) As MenuItem

    'ステータスバーの項目
    Public StaBar1 As New StatusBarPanel
    Public StaBar2 As New StatusBarPanel
    Public Stabar3 As New StatusBarPanel

    'フィルタの設定
    Public FilType(9) As String

    'データ
    Public ReigaiData() As String
    Public FiltData() As String
    Public OlnalData() As String
    Public DeBugData() As String

    Public NowFilter As String
    Public NowFile As String
    Public NowFileAll As String
    Public Version As String

    Public FilAll As Boolean
    Public FilBub As Boolean

    Public PrTimer As Integer
    Public SettingData As Integer

    Public ReadDfData As DfData
End Module
