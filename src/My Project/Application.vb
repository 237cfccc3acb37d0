Namespace My
    ''' <summary>
    ''' Starts the program with the ruler as its main window.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.App.Config.RulerForm
        End Sub
    End Class
End Namespace
