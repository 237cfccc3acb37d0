Imports System.IO
Imports App.Config
Imports Microsoft.VisualBasic.PowerPacks

Public Class RulerTests
    Implements IDisposable

    ''' <summary>
    ''' The form the current test started; Dispose closes it so no ruler outlives its test.
    ''' </summary>
    Private Form As RulerForm

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test starts without Option.ini and
        ' the ruler writes its defaults again; only Option.ini is removed here.
        File.Delete(IniPath("Option.ini"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
    End Sub

    <Fact>
    Public Sub J1_StartShowsTheUncalibratedRulerAndWritesTheDefaults()
        Form = Start()

        ' The default form is 160 by 760, and the red zero line sits 10 px above its bottom edge,
        ' at 750.
        Assert.Equal(160, Form.Width)
        Assert.Equal(760, Form.Height)
        Assert.Equal(750, Form.LineShape0.Y1)
        Assert.Equal(Color.Red, Form.LineShape0.BorderColor)
        Assert.Equal("0", Form.Label0.Text)
        Assert.Equal("0", Form.Label20.Text)
        Assert.Equal("０の線を下基準に合わせ、基準の寸法位置を左クリックする", Form.LblMessage.Text)
        ' Start alone writes the default options and a Scale_NO:0 section with the 0.75 pitch,
        ' before any calibration click.
        Dim options As String = File.ReadAllText(IniPath("Option.ini"))
        Assert.Contains("定規_長さ=760", options)
        Assert.Contains("移動量_大=10", options)
        Dim spec As String = File.ReadAllText(IniPath("Scale_Spec.ini"))
        Assert.Contains("[Scale_NO:0]", spec)
        Assert.Contains("Memori_Pitch=0.75", spec)
    End Sub

    <Fact>
    Public Sub J2_CalibrationClickDrawsTicksAndSavesTheScale()
        Form = Start()
        Calibrate(Form)

        ' Right-column ticks end at the right edge, 160, and left ones at 0. Calibration gives
        ' 0.75 px per 10 mm, so ticks lie 7.5 px apart: the first at CInt(742.5), which rounds
        ' half to even to 742, and the tenth at 750 - 75 = 675.
        Dim right As List(Of LineShape) = Ticks(Form).Where(Function(l) l.X2 = 160).ToList()
        Dim left As List(Of LineShape) = Ticks(Form).Where(Function(l) l.X2 = 0).ToList()
        Assert.Equal(right.Count, left.Count)
        Assert.Equal(CInt(750 - 7.5), right(0).Y1)
        Assert.Equal(675, right(9).Y1)
        ' The tenth tick is blue and 35 px long, 125 to 160; the fifth is red and 29 px; the
        ' fourth 20 px. The left column mirrors them, so its tenth runs 0 to 35.
        Assert.Equal(Color.Blue, right(9).BorderColor)
        Assert.Equal(125, right(9).X1)
        Assert.Equal(Color.Red, right(4).BorderColor)
        Assert.Equal(131, right(4).X1)
        Assert.Equal(140, right(3).X1)
        Assert.Equal(35, left(9).X1)
        Dim numbers As List(Of Label) = Form.Controls.OfType(Of ShapeContainer)().SelectMany(Function(c) c.Controls.OfType(Of Label)()).ToList()
        ' The number 1 is expected beside the tenth tick: 75 px above the label 0, offset by half
        ' that label's height.
        Assert.Contains(numbers, Function(l) l.Text = "1" AndAlso l.Top = CInt(Form.Label0.Top - 75 + Form.Label0.Height / 2))
        ' 4000 over 300 px is 0.075 px per mm, which is the saved 0.75 per 10 mm, and 40 ticks of
        ' 7.5 px span the 300 px.
        Assert.Equal("0.75", AppSettings.ReadIniValue("Scale_NO:0", "Memori_Pitch", "", IniPath("Scale_Spec.ini")))
        Assert.Equal("300", AppSettings.ReadIniValue("Scale_NO:0", "Point_Length", "", IniPath("Scale_Spec.ini")))
        Assert.Equal("40", AppSettings.ReadIniValue("Scale_NO:0", "Memori_Count", "", IniPath("Scale_Spec.ini")))
        Assert.Equal("100", AppSettings.ReadIniValue("Scale_NO:0", "Scale_Factor", "", IniPath("Scale_Spec.ini")))
    End Sub

    <Fact>
    Public Sub J2_ClickWhileAComboIsBlankIsIgnored()
        Form = Start()
        Form.CmbKijunLength.SelectedItem = " 4000"
        ' 縮尺 is still blank here, so the click at 450 must neither draw ticks nor leave the
        ' calibrating state.
        Click(Form, 20, 450)
        Assert.Empty(Ticks(Form))
        Assert.Equal("基準寸法合せ中", Form.BtnMemoriAwase.Text)
    End Sub

    <Fact>
    Public Sub J3_PointerReadsLengthsAndAClickFreezesTheReading()
        Form = Start()
        Calibrate(Form)

        ' Lengths are (750 - y) / 0.075: y = 604 gives 146 px, which is 1,946.7 and shows as
        ' 1,947; y = 600 gives exactly 2,000, shown in red.
        Hover(Form, 20, 604)
        Assert.Equal("長さ　1,947", Form.LblLengthDisplay.Text)
        Assert.Equal(Color.Black, Form.LblLengthDisplay.ForeColor)
        Hover(Form, 20, 600)
        Assert.Equal("長さ　2,000", Form.LblLengthDisplay.Text)
        Assert.Equal(Color.Red, Form.LblLengthDisplay.ForeColor)
        Hover(Form, 80, 750)
        Assert.Equal("長さ　0", Form.LblLengthDisplay.Text)

        ' A click freezes the reading at 604 and shows LineShape1 there, so hovering elsewhere
        ' still reads 1,947; the second click releases it, and 500 then reads 250 / 0.075 = 3,333.
        Click(Form, 80, 604)
        Assert.True(Form.LineShape1.Visible)
        Assert.Equal(604, Form.LineShape1.Y1)
        Hover(Form, 80, 500)
        Assert.Equal("長さ　1,947", Form.LblLengthDisplay.Text)
        Click(Form, 80, 500)
        Assert.False(Form.LineShape1.Visible)
        Hover(Form, 80, 500)
        Assert.Equal("長さ　3,333", Form.LblLengthDisplay.Text)
    End Sub

    <Fact>
    Public Sub J4_RescaleScalesThePitchByNewOverOld()
        Form = Start()
        Calibrate(Form)
        ' Going from 縮尺 100 to 200 doubles the pitch, 0.75 * 200 / 100 = 1.5, so the first tick
        ' moves to 750 - 15 = 735.
        Form.CmbBairitu.SelectedItem = "200"
        Form.BtnBairitu.PerformClick()

        Assert.Equal(735, Ticks(Form)(0).Y1)
        Assert.Equal("1.5", AppSettings.ReadIniValue("Scale_NO:0", "Memori_Pitch", "", IniPath("Scale_Spec.ini")))
    End Sub

    <Fact>
    Public Sub J4_ScaleOfZeroIsRefusedWithAMessage()
        Form = Start()
        Calibrate(Form)
        Form.CmbBairitu.Text = "0"
        Dim message As String = Nothing
        ' The refusal is a modal box, so the handler is armed before the click; its timer runs
        ' inside the box's message loop, closes the box and lets PerformClick return.
        WhenShown(Function(f) f.Text = "縮尺の値なし", Sub(f)
                                                      message = f.Text
                                                      f.Close()
                                                  End Sub)
        Form.BtnBairitu.PerformClick()

        Assert.Equal("縮尺の値なし", message)
        ' After the refusal the ticks and the saved pitch keep their 縮尺 100 values.
        Assert.Equal(CInt(750 - 7.5), Ticks(Form)(0).Y1)
        Assert.Equal("0.75", AppSettings.ReadIniValue("Scale_NO:0", "Memori_Pitch", "", IniPath("Scale_Spec.ini")))
    End Sub

    <Fact>
    Public Sub J5_RecalibrateRemovesTheTicksAndTakesTheNextClick()
        Form = Start()
        Calibrate(Form)
        Form.BtnMemoriAwase.PerformClick()

        ' Recalibrating removes every tick and returns the ruler to the state of a fresh start.
        Assert.Empty(Ticks(Form))
        Assert.Equal("基準寸法合せ中", Form.BtnMemoriAwase.Text)
        Assert.Equal(Color.Red, Form.BtnMemoriAwase.ForeColor)
        Assert.Equal("０の線を下基準に合わせ、基準の寸法位置を左クリックする", Form.LblMessage.Text)
        ' The combos still hold 100 and 4000; 150 px for 4000 is 0.0375 px per mm, saved as 0.375
        ' per 10 mm.
        Click(Form, 20, 600)
        Assert.Equal("0.375", AppSettings.ReadIniValue("Scale_NO:0", "Memori_Pitch", "", IniPath("Scale_Spec.ini")))
        Assert.Equal("基準寸法合せ", Form.BtnMemoriAwase.Text)
    End Sub

    <Fact>
    Public Sub J6_DragKeysAndButtonsMoveTheRuler()
        Form = Start()
        Dim x As Integer = Form.Left, y As Integer = Form.Top

        ' Dragging the pointer by (10, 20) moves the form by the same offset.
        Press(Form, 20, 300)
        Drag(Form, 30, 320)
        Release(Form, 30, 320)
        Assert.Equal(New Point(x + 10, y + 20), Form.Location)

        ' With the default options the small step is 1 px and the large one, with Shift held, 10:
        ' Down with Shift puts the form at y + 20 + 10, and the right button's 1 px undoes the
        ' Left key.
        KeyDown(Form, Keys.Left)
        Assert.Equal(x + 9, Form.Left)
        KeyDown(Form, Keys.ShiftKey)
        KeyDown(Form, Keys.Down)
        KeyUp(Form, Keys.ShiftKey)
        Assert.Equal(y + 30, Form.Top)
        Form.Btn_Right.PerformClick()
        Assert.Equal(x + 10, Form.Left)
    End Sub

    <Fact>
    Public Sub J6_DragOnALabelMovesTheRuler()
        Form = Start()
        Dim x As Integer = Form.Left
        ' A drag that starts on a label also moves the form: each 7 px pointer move shifts it 7 px
        ' from wherever it stands.
        Raise(Form.LblMessage, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Raise(Form.LblMessage, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 12, 5, 0))
        Assert.Equal(x + 7, Form.Left)
        Raise(Form.LblMessage, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 12, 5, 0))

        Raise(Form.LabelMove, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Raise(Form.LabelMove, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 12, 5, 0))
        Assert.Equal(x + 14, Form.Left)
    End Sub

    <Fact>
    Public Sub J7_SizeModeResizesAndTheTicksFollowTheZeroLine()
        Form = Start()
        Calibrate(Form)
        ' Size mode turns the left and right buttons off.
        Form.ChkSize.Checked = True
        Assert.False(Form.Btn_Left.Enabled)
        Assert.False(Form.Btn_Right.Enabled)

        ' A press 5 px below the zero line starts a resize. Dragging 35 px down, from 755 to 790,
        ' makes the form 795 tall and moves the zero line with the bottom edge to 785, Label0 to
        ' 769 and the first tick to CInt(777.5) = 778, while the saved pitch stays 0.75.
        Press(Form, 20, 755)
        Drag(Form, 20, 770)
        Drag(Form, 20, 790)
        Release(Form, 20, 790)
        Assert.Equal(795, Form.Height)
        Assert.Equal(785, Form.LineShape0.Y1)
        Assert.Equal(769, Form.Label0.Top)
        Assert.Equal(CInt(785 - 7.5), Ticks(Form)(0).Y1)
        Assert.Equal("0.75", AppSettings.ReadIniValue("Scale_NO:0", "Memori_Pitch", "", IniPath("Scale_Spec.ini")))

        ' The check is set again before each size button, so each button runs in size mode
        ' whatever the previous resize left. At half height the zero line stays 10 px above the
        ' bottom, and the tenth tick 75 px above that.
        Form.ChkSize.Checked = True
        Form.BtnZenHaba.PerformClick()
        Assert.Equal(Screen.PrimaryScreen.WorkingArea.Height, Form.Height)
        Assert.Equal(0, Form.Top)
        Form.ChkSize.Checked = True
        Form.BtnHanHaba.PerformClick()
        Assert.Equal(CInt(Screen.PrimaryScreen.WorkingArea.Height / 2), Form.Height)
        Assert.Equal(Form.Height - 10 - 75, Ticks(Form)(9).Y1)
    End Sub

    <Fact>
    Public Sub J7_ResizeNeverGoesBelow510()
        Form = Start()
        Form.ChkSize.Checked = True
        Press(Form, 20, 755)
        Drag(Form, 20, 1100)
        Assert.Equal(760, Form.Height)
        Drag(Form, 20, 1340)
        Assert.Equal(520, Form.Height)

        ' In size mode each Down shrinks the form by the 1 px small step, but only while the
        ' result stays above 510: from 520, nine presses reach 511, and the other eleven, like the
        ' button, change nothing.
        For i As Integer = 1 To 20
            KeyDown(Form, Keys.Down)
        Next
        Assert.Equal(511, Form.Height)
        Form.Btn_Down.PerformClick()
        Assert.Equal(511, Form.Height)
    End Sub

    <Fact>
    Public Sub J8_OptionsOkAppliesTheChoicesAndTheNextStartKeepsThem()
        Form = Start()
        Calibrate(Form)
        ' The options dialog is modal and opens on the right-press below, so its handler is armed
        ' first.
        WhenShown(Function(f) TypeOf f Is OptionForm, Sub(f)
                                                          Dim options As OptionForm = DirectCast(f, OptionForm)
                                                          options.CmbBackColor.SelectedItem = "LightPink"
                                                          options.TxtOpacity.Text = "80"
                                                          options.ChkRight.Checked = False
                                                          options.TxtLength.Text = "900"
                                                          options.TxtMoveSmall.Text = "2"
                                                          options.TxtMoveLarge.Text = "20"
                                                          options.BtnOK.PerformClick()
                                                      End Sub)
        Press(Form, 80, 200, MouseButtons.Right)

        ' LightPink is R 255, G 182, B 193, and opacity 80 reads back as 0.8 to two places.
        ' Clearing the right column leaves layout 4, a form 40 px narrower and every tick ending
        ' at x = 0.
        Assert.Equal(Color.LightPink, Form.BackColor)
        Assert.Equal(0.8, Form.Opacity, 2)
        Assert.Equal(120, Form.Width)
        Assert.Equal(900, Form.Height)
        Assert.NotEmpty(Ticks(Form))
        Assert.All(Ticks(Form), Sub(l) Assert.Equal(0, l.X2))
        Dim y As Integer = Form.Top
        ' The new steps apply at once: Up moves 2 px, then Shift with Up moves 20 more, 22 in all.
        KeyDown(Form, Keys.Up)
        Assert.Equal(y - 2, Form.Top)
        KeyDown(Form, Keys.ShiftKey)
        KeyDown(Form, Keys.Up)
        Assert.Equal(y - 22, Form.Top)
        Dim saved As String = File.ReadAllText(IniPath("Option.ini"))
        For Each line As String In {"背景色_R=255", "背景色_G=182", "背景色_B=193", "透明度=80", "定規_目盛配置=4", "定規_長さ=900", "移動量_小=2", "移動量_大=20"}
            Assert.Contains(line, saved)
        Next

        Form.Dispose()
        Form = Start()
        Assert.Equal(900, Form.Height)
        Assert.Equal(120, Form.Width)
        ' The restarted form builds its colour from the saved R, G and B, and a colour built that
        ' way does not equal the named Color.LightPink, so the ARGB values are compared.
        Assert.Equal(Color.LightPink.ToArgb(), Form.BackColor.ToArgb())
    End Sub

    <Fact>
    Public Sub J8_OptionsCancelChangesNothing()
        Form = Start()
        Dim saved As String = File.ReadAllText(IniPath("Option.ini"))
        WhenShown(Function(f) TypeOf f Is OptionForm, Sub(f)
                                                          DirectCast(f, OptionForm).TxtLength.Text = "900"
                                                          DirectCast(f, OptionForm).BtnCancel.PerformClick()
                                                      End Sub)
        Press(Form, 80, 200, MouseButtons.Right)

        ' Cancel after the length change must leave the height, the setting and Option.ini, byte
        ' for byte, as they were.
        Assert.Equal(760, Form.Height)
        Assert.Equal(760, AppSettings.RulerLength)
        Assert.Equal(saved, File.ReadAllText(IniPath("Option.ini")))
    End Sub

    ''' <summary>
    ''' Writes Scale_Spec.ini with the section Scale_NO:1: 縮尺 50 and 2000 at 400 px, less the
    ''' keys named.
    ''' </summary>
    Private Sub WriteSavedScale(ByVal ParamArray without() As String)
        ' Only lines whose key, the text before =, is named get dropped; the section header has no
        ' = and always stays.
        Dim lines() As String = {"[Scale_NO:1]", "NO=1", "Scale_XY_Kubun=Y", "Scale_Memori_N=0", "Scale_Memori_S=0", "Scale_Memori_W=1", "Scale_Memori_E=1", "Form_Caption_String=PCS 分一x", "Form_Back_Color=LightCyan", "Form_Opacity_100=65", "LengthCombo_InitItem= 2000", "LengthCombo_Value= 2000", "Scale_Factor=50", "Memori_Pitch=2", "Point_Length=400", "Memori_Count=20"}
        File.WriteAllLines(IniPath("Scale_Spec.ini"), lines.Where(Function(l) Not without.Contains(l.Split("="c)(0))))
    End Sub

    <Fact>
    Public Sub J9_SavedScaleStartsCalibrated()
        WriteSavedScale()
        ' The argument ends in ,1, matching the Scale_NO:1 section written above. 2000 at 400 px
        ' is 0.2 px per mm, the saved pitch of 2 per 10 mm, so ticks lie 20 px apart: the first at
        ' 730, the tenth at 550. A click at 460 freezes 290 px, which is 290 / 0.2 = 1,450.
        Form = Start("12345678901,1")

        Assert.Equal("基準寸法合せ", Form.BtnMemoriAwase.Text)
        Assert.Equal(" 50", Form.CmbBairitu.Text)
        Assert.Equal(730, Ticks(Form)(0).Y1)
        Assert.Equal(550, Ticks(Form)(9).Y1)
        Click(Form, 80, 460)
        Assert.Equal("長さ　1,450", Form.LblLengthDisplay.Text)
    End Sub

    <Fact>
    Public Sub J9_SavedScaleWithAMissingFieldFallsBackToThePlainStart()
        ' Without Memori_Pitch the saved scale is not used: there are no ticks, and the ruler
        ' waits for a calibration click as on a plain start.
        WriteSavedScale("Memori_Pitch")
        Form = Start("12345678901,1")

        Assert.Empty(Ticks(Form))
        Assert.Equal("基準寸法合せ中", Form.BtnMemoriAwase.Text)
        Assert.Equal("０の線を下基準に合わせ、基準の寸法位置を左クリックする", Form.LblMessage.Text)
    End Sub

    <Fact>
    Public Sub J10_MinimiseButtonMinimisesTheRuler()
        Form = Start()
        Form.BtnMinimized.PerformClick()
        ' Minimising may take effect only after further messages, so events are pumped for up to
        ' five seconds before the check.
        Dim waited As Stopwatch = Stopwatch.StartNew()
        While Form.WindowState <> FormWindowState.Minimized AndAlso waited.ElapsedMilliseconds < 5000
            Application.DoEvents()
        End While
        Assert.Equal(FormWindowState.Minimized, Form.WindowState)
    End Sub
End Class
