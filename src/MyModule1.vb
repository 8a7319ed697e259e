''' <summary>
''' Advances SYS_UPDATE's progress bar by one of 資料數 equal steps, never past its maximum.
''' </summary>
Module MyModule1
    '進度條的總步數
    Public 資料數 As Integer
    '更新檔所在的網址
    Public Target As String

    '進度條前進一步，不超過最大值
    Public Sub 進度條()
        With SYS_UPDATE.ProgressBar1
            ' Integer division rounds the step down: with Maximum 100 and 資料數 40, each step adds
            ' 2, and a 資料數 of zero throws.
            .Value = Math.Min(.Maximum, .Value + .Maximum \ 資料數)
            .Refresh()
        End With
    End Sub
End Module
