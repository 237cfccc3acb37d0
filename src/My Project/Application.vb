Namespace My
    ''' <summary>
    ''' Starts the program with the ruler as its main window.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.App.Config.RulerForm
        End Sub
    End Class

    ''' <summary>
    ''' The program's forms that the ruler opens: My.Forms' default instances, so a form that was
    ''' disposed is made anew the next time it is asked for.
    ''' </summary>
    <HideModuleName()>
    Friend Module MainContextModule
        Friend ReadOnly Property MainContext() As MyProject.MyForms
            Get
                Return My.Forms
            End Get
        End Property
    End Module
End Namespace
