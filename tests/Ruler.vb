Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports App.Config
Imports Microsoft.VisualBasic.PowerPacks

''' <summary>
''' Starts the ruler as a new process of the program would, and drives it as the pointer and the
''' keyboard do.
''' </summary>
Friend Module Ruler
    <DllImport("__Internal")>
    Private Sub mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv() As String)
    End Sub

    ''' <summary>
    ''' The program's folder, where it keeps Option.ini and Scale_Spec.ini.
    ''' </summary>
    Friend ReadOnly Folder As String = Path.GetDirectoryName(GetType(RulerForm).Assembly.Location)

    ''' <summary>
    ''' Starts the ruler with the given command line: the process's arguments are set to it (Mono
    ''' takes the program's folder from the first) and AppSettings holds what a new process holds.
    ''' </summary>
    Friend Function Start(ByVal ParamArray args() As String) As RulerForm
        Dim argv() As String = {Path.Combine(Folder, "App.exe")}.Concat(args).ToArray()
        mono_runtime_set_main_args(argv.Length, argv)
        For Each field As FieldInfo In GetType(AppSettings).GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
            field.SetValue(Nothing, If(field.FieldType.IsValueType, Activator.CreateInstance(field.FieldType), Nothing))
        Next
        GetType(AppSettings).TypeInitializer.Invoke(Nothing, Nothing)
        Dim form As New RulerForm()
        form.Show()
        form.Activate()
        Application.DoEvents()
        Return form
    End Function

    Friend Function IniPath(ByVal name As String) As String
        Return Path.Combine(Folder, name)
    End Function

    ''' <summary>
    ''' The container that lies over the whole form, where the pointer's events arrive.
    ''' </summary>
    Private Function TopContainer(ByVal form As RulerForm) As ShapeContainer
        Return form.Controls.OfType(Of ShapeContainer)().First()
    End Function

    Friend Sub Raise(ByVal target As Control, ByVal handlerName As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(handlerName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
        Application.DoEvents()
    End Sub

    Friend Sub Press(ByVal form As RulerForm, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Raise(TopContainer(form), "OnMouseDown", New MouseEventArgs(button, 1, x, y, 0))
    End Sub

    Friend Sub Release(ByVal form As RulerForm, ByVal x As Integer, ByVal y As Integer)
        Raise(TopContainer(form), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Friend Sub Click(ByVal form As RulerForm, ByVal x As Integer, ByVal y As Integer)
        Press(form, x, y)
        Release(form, x, y)
    End Sub

    ''' <summary>
    ''' A move with the left button held.
    ''' </summary>
    Friend Sub Drag(ByVal form As RulerForm, ByVal x As Integer, ByVal y As Integer)
        Raise(TopContainer(form), "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, x, y, 0))
    End Sub

    Friend Sub Hover(ByVal form As RulerForm, ByVal x As Integer, ByVal y As Integer)
        Raise(TopContainer(form), "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
    End Sub

    ''' <summary>
    ''' Picks 縮尺 100 and 4000 and clicks 300 px above the zero line: 0.75 px per 10 mm.
    ''' </summary>
    Friend Sub Calibrate(ByVal form As RulerForm)
        form.CmbBairitu.SelectedItem = "100"
        form.CmbKijunLength.SelectedItem = " 4000"
        Click(form, 20, form.LineShape0.Y1 - 300)
    End Sub

    ''' <summary>
    ''' The tick lines on the form, from the zero line up; the right column's first.
    ''' </summary>
    Friend Function Ticks(ByVal form As RulerForm) As List(Of LineShape)
        Return form.Controls.OfType(Of ShapeContainer)().SelectMany(Function(c) c.Shapes.Items).OfType(Of LineShape)().Where(Function(l) l.Name IsNot Nothing AndAlso l.Name.StartsWith("MemoriLine")).ToList()
    End Function

    ''' <summary>
    ''' Runs the action on the first open form that pick chooses, once it shows: for the dialogs that
    ''' the ruler opens and waits for.
    ''' </summary>
    Friend Sub WhenShown(ByVal pick As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        Dim timer As New Timer() With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim shown As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso pick(f))
                                   If shown Is Nothing Then Exit Sub
                                   timer.Dispose()
                                   action(shown)
                               End Sub
        timer.Start()
    End Sub

    Friend Sub KeyDown(ByVal form As RulerForm, ByVal key As Keys)
        Raise(form, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    Friend Sub KeyUp(ByVal form As RulerForm, ByVal key As Keys)
        Raise(form, "OnKeyUp", New KeyEventArgs(key))
    End Sub
End Module
