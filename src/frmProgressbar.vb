''' <summary>
''' 进度窗口，数据库管理器只用一个，终止显示时隐藏以备再用
''' </summary>
Public Class frmProgressbar
    Inherits Form

    ''' <summary>
    ''' Docked to fill, so the bar covers the whole client area of the 400 × 80 window.
    ''' </summary>
    Friend WithEvents ProgressBar1 As New ProgressBar With {.Dock = DockStyle.Fill}

    Public Sub New()
        Width = 400
        Height = 80
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(ProgressBar1)
    End Sub

    ''' <summary>
    ''' 初始值 must lie within 最小值 to 最大值 or ProgressBar throws; Refresh paints the window before the
    ''' caller's work begins.
    ''' </summary>
    Public Sub 设置进度最小最大值初始值并显示进度窗口(说明 As String, 最小值 As Integer, 最大值 As Integer, 初始值 As Integer)
        Text = 说明
        ProgressBar1.Minimum = 最小值
        ProgressBar1.Maximum = 最大值
        ProgressBar1.Value = 初始值
        Show()
        Refresh()
    End Sub

    Public Sub 显示进度i(说明 As String, 值 As Integer)
        ' An empty 说明 keeps the current title.
        If 说明 <> "" Then Text = 说明
        ProgressBar1.Value = 值
        ProgressBar1.Refresh()
    End Sub

    Public Sub 终止显示()
        ' Hiding instead of closing keeps the form usable for the next call.
        Hide()
    End Sub
End Class
