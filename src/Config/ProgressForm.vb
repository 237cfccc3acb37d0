Namespace Config
''' <summary>
''' Shown while the ruler builds its ticks.
''' </summary>
Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.ClientSize = New System.Drawing.Size(200, 0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "目盛作成中"
        ' Never takes the focus, which would leave the ruler with none after Dispose.
        Me.Enabled = False
    End Sub
End Class
End Namespace
