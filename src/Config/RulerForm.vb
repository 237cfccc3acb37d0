' Runs a vertical on-screen ruler window. Its tick spacing is set by clicking a known length above
' a zero baseline, and it then shows distances when the user hovers over or clicks the ruler. Load
' checks for a second running copy and for a stored start date, reads window options from
' Option.ini and scale definitions from Scale_Spec.ini, and sizes the form; a plain start uses
' section 0, and a comma-separated command line can name a numbered section. CreateMemori is the
' one routine that builds the tick lines and number labels: it clears the old ones first and
' writes the resulting calibration back to the spec file. Mouse, keyboard and button handlers
' share the drag state in MouseStartX, MouseStartY and EndPrgMove, while ChkIchi and ChkSize
' switch between moving and resizing.
Namespace Config
''' <summary>
''' All state lives in these private fields and in shared AppSettings members, and the tick and
''' label arrays below are replaced as a whole on every CreateMemori.
''' </summary>
Public Class RulerForm

    ''' <summary>
    ''' ListA2 and ListC1 are indexed from 0, where index i is tick number i + 1 counted upward from
    ''' the baseline; a one-element array marks a side that was not drawn.
    ''' </summary>
    Private ListA2() As Microsoft.VisualBasic.PowerPacks.LineShape      '右側の目盛ライン
    Private MemoriContainer As Microsoft.VisualBasic.PowerPacks.ShapeContainer  '目盛ラインのShapeContainer
    ''' <summary>
    ''' ListB2 and ListD1 leave slot 0 empty, and slot i holds the number i, drawn beside every
    ''' tenth tick.
    ''' </summary>
    Private ListB2() As Label                                           '右側の目盛数字
    Private ListC1() As Microsoft.VisualBasic.PowerPacks.LineShape      '左側の目盛ライン
    Private ListD1() As Label                                           '左側の目盛数字
    Private bln_MemoriDrawn As Boolean                                  '目盛表示済か否か
    ''' <summary>
    ''' Measured in pixels as LineShape0.Y1 minus the reference Y; CreateMemori recomputes it from
    ''' the Y it is given, and Load and the redraw paths turn it back into a reference Y.
    ''' </summary>
    Private PointLength As Double                                       '基準線から基準寸法位置までの長さ
    Private KijunLength As Double                                       '基準寸法
    ''' <summary>
    ''' Only saved to and reloaded from the spec file; the number of ticks actually drawn comes from
    ''' the screen height instead.
    ''' </summary>
    Private MemoriCount As Integer                                      '目盛数
    ''' <summary>
    ''' Ten times this value is the pixel gap between neighbouring ticks, and each tick stands for
    ''' 100 units of the readout, so the default 0.75 gives 7.5 px per tick.
    ''' </summary>
    Private MemoriPitch As Double                                       '目盛間隔
    ''' <summary>
    ''' True while the marker line LineShape1 is placed and the length readout is frozen; the hover
    ''' handlers only update the readout while it is False.
    ''' </summary>
    Private bln_ScaleLine As Boolean
    Private bln_HideAlternateMemori As Boolean                          '目盛ラインを交互に非表示
    Private bln_HideAlternateLabels As Boolean                          '目盛数字を交互に非表示
    Private KeyMoveEnabled As Boolean                                   '矢印キーでの移動可否
    Private AppPath As String
    Private AppPathFiles As String
    Private SpecFileName As String
    Private SpecFilePath As String
    Private CommandLine As String
    Private ColorClicked As Boolean = False
    ''' <summary>
    ''' MouseStartX and MouseStartY at (0, 0) mean no drag is under way, and every drag handler
    ''' tests for that pair before moving the form.
    ''' </summary>
    Private MouseStartX As Integer = 0                                  'マウスのX座標
    Private MouseStartY As Integer = 0                                  'マウスのY座標
    ''' <summary>
    ''' Set around each programmatic move so that a MouseMove raised while the form is being
    ''' repositioned returns at once instead of moving it again.
    ''' </summary>
    Private EndPrgMove As Boolean                                       '画面移動処理中
    ''' <summary>
    ''' Y of the last reference point passed to CreateMemori. Height toggles offset it to keep the
    ''' calibration.
    ''' </summary>
    Private LastReferenceY As Integer
    ''' <summary>
    ''' Filled by KaisekiCommand from the comma-separated command line; element 1 is read as a scale
    ''' section number.
    ''' </summary>
    Private CommandArgs() As String
    ''' <summary>
    ''' Two or more means a numbered section was requested; Load lowers it to 1 when that section
    ''' turns out incomplete.
    ''' </summary>
    Private CommandArgCount As Integer = 0
    ''' <summary>
    ''' True once CreateMemori has run; while it is set, CreateMemori reloads the saved pitch and
    ''' rescales it by PrevScaleFactor against the current CmbBairitu value.
    ''' </summary>
    Private bln_ScaleCreated As Boolean = False
    ''' <summary>
    ''' The CmbBairitu value in effect when the ticks were last built, used as the denominator of
    ''' that rescale.
    ''' </summary>
    Private PrevScaleFactor As Double
    Private keyShift As Boolean = False
    Private MoveStep As Integer = 1                                     '移動量
    ''' <summary>
    ''' Last committed CmbBairitu text, which many handlers write back into the combo after their
    ''' action.
    ''' </summary>
    Private BairituText As String = ""
    Private MoveAllowed As Boolean = True
    Private MoveDrag As Boolean = False
    ''' <summary>
    ''' Until the first calibration, a left click does nothing unless both combos have text.
    ''' </summary>
    Private bln_FirstClick As Boolean = True
    ''' <summary>
    ''' Set on every left press and cleared on release; in resize mode MouseMove changes the height
    ''' only while it is set.
    ''' </summary>
    Private SizeDrag As Boolean = False
    Private ReferenceY As Integer
    ''' <summary>
    ''' "U" when the pointer was last near the top edge and "D" near the bottom; growth from "U"
    ''' also raises Top so the bottom edge stays where it was.
    ''' </summary>
    Private ResizeEdge As String = ""
    Private OptionFilePath As String

    ' <summary>
    ' 多重起動しているかを調べる
    ' </summary>
    ' <returns>多重起動している時はTrue</returns>
    Public Function IsAlreadyRunning() As Boolean
        ' GetProcessesByName includes this process, so an upper bound above 0 means at least two
        ' processes share the name; two copies give an array of length 2, UBound 1, and True.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            '同じプロセス名のプロセスが存在する時多重起動していると判断する
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Startup runs in a fixed order: duplicate check, start-date bookkeeping and argument parsing,
    ''' option file, layout, spec file, then either waiting for a calibration click or drawing a
    ''' saved scale at once. The spec file must exist before ReadScaleSpec runs, and the layout must
    ''' be settled before CreateMemori, because tick positions come from LineShape0 and label
    ''' positions from Label0 and Label20.
    ''' </summary>
    Private Sub Scale1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If IsAlreadyRunning() Then
            '多重起動していた時

            If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) >= 1 Then
                '2個以上の時、警告メッセージ
                MsgBox("先に起動されたプログラムが終了していませんので、起動できません", MsgBoxStyle.Critical)
            End If

            ' Application.Exit returns and would let Load carry on, so End follows it to stop the
            ' process at once.
            Application.Exit()
            End
        End If

        Dim NextDay As Date
        Dim Nichisuu As Integer

        ' Command gives the raw argument text; an empty string is one of the two conditions for
        ' the first branch below.
        CommandLine = Command()
        ReDim CommandArgs(0)

        ' The current date and time as text, followed by a dot and 60 minus the number in its last
        ' two characters; it is stored only when the setting is still empty.
        Dim StrDate As String = Now
        StrDate = StrDate & "." & (60 - Val(Microsoft.VisualBasic.Right(StrDate, 2)))

        'レジストリに登録された値を取り出し
        If GetSetting("Microsoft Visual Basic AddIns", "Setup", "Date", "") = "" Then
            SaveSetting("Microsoft Visual Basic AddIns", "Setup", "Date", StrDate)
        End If
        ' The stored text is converted back to a Date here; every later rewrite keeps NextDay's
        ' date and time and only replaces what follows the dot.
        NextDay = GetSetting("Microsoft Visual Basic AddIns", "Setup", "Date", "")
        ' Whole days left out of ten since the stored date: a date three days back gives 10 - 3 =
        ' 7, and ten or more days back gives 0 or less.
        Nichisuu = 10 - DateDiff(DateInterval.Day, NextDay, Now)

        ' This branch requires an empty command line, so KaisekiCommand is not needed here;
        ' CommandArgCount stays 0 and the default scale is used.
        If Nichisuu >= 1 And Trim(CommandLine) = "" Then
            '試用期間中(１０日の内)

            If Nichisuu = 10 Then
                ' Nichisuu is 10 on the stored day and also when the stored time is slightly
                ' ahead; when DateDiff reports it more than one hour ahead, the stored value is
                ' rewritten.
                If DateDiff(DateInterval.Hour, NextDay, Now) < -1 Then

                    StrDate = Format(NextDay, "yyyy/MM/dd hh:mm:ss") + "." + "94"
                    SaveSetting("Microsoft Visual Basic AddIns", "Setup", "Date", StrDate)
                End If
            ElseIf Nichisuu > 10 Then
                ' A stored date a day or more in the future gives more than 10 and is rewritten
                ' the same way.
                StrDate = Format(NextDay, "yyyy/MM/dd hh:mm:ss") + "." + "94"
                SaveSetting("Microsoft Visual Basic AddIns", "Setup", "Date", StrDate)

            End If

            Me.Label5.Visible = True
            Me.CmbBairitu.Visible = True
        Else
            '起動制限メッセ－ジをクリアする 
            Me.Label4.Visible = False

            ' Without a command line this branch is reached only when no days are left, and the
            ' stored value is rewritten with the same date and time.
            If Trim(CommandLine) = "" Then
                StrDate = Format(NextDay, "yyyy/MM/dd hh:mm:ss") + "." + "94"
                SaveSetting("Microsoft Visual Basic AddIns", "Setup", "Date", StrDate)
            End If


            Dim comma As Integer                    'カンマナンバ－

            AppSettings.EmptyText = ""
            comma = InStr(CommandLine, ",")
            If comma = 0 Then                       '起動時パラメーターにカンマが無い時
                AppSettings.EmptyText = CommandLine
            ElseIf comma > 0 Then                   '起動時パラメーター有の時
                AppSettings.EmptyText = Microsoft.VisualBasic.Left(CommandLine, comma - 1)
            End If

            ' Fewer than 11 characters, including an empty first argument, are replaced by eleven
            ' ones before the reordering below.
            If Len(AppSettings.EmptyText) < 11 Then
                AppSettings.EmptyText = "11111111111"
            End If

            '古い期間算式
            AppSettings.EmptyText = Mid(AppSettings.EmptyText, 7, 5) + Microsoft.VisualBasic.Left(AppSettings.EmptyText, 6)
            ' After the swap, characters 7 to 11 come first and 1 to 6 follow; the first 11 are
            ' kept, seven zeros are appended and the digits are read as a Date binary value.
            ' BtnYokoScaleAdd_Click builds its first argument with the opposite reordering.
            AppSettings.EmptyText = Microsoft.VisualBasic.Left(AppSettings.EmptyText, 11)
            NextDay = Date.FromBinary(CLng(CStr(CLng(AppSettings.EmptyText)) & "0000000"))

            Me.Label5.Visible = True
            Me.CmbBairitu.Visible = True

            ' CommandArgs was given one slot above, which KaisekiCommand needs because it writes
            ' element 0 before resizing.
            CommandArgCount = KaisekiCommand(CommandArgs)

        End If

        AppPath = Application.StartupPath
        ' Option.ini is read before any sizing because RulerLength, MemoriLayout and the
        ' ShowMemori flags all come from it.
        OptionFilePath = AppPath & "\Option.ini"
        ReadOptionCollect(OptionFilePath, 0)

        ' RulerLength holds the ruler length read from the 定規_長さ key and is applied to the
        ' height, because the ruler stands vertically.
        Me.Height = AppSettings.RulerLength

        If AppSettings.MemoriLayout <= 0 Then
            AppSettings.ShowMemoriW = True : AppSettings.ShowMemoriE = True
        End If

        If Not AppSettings.ShowMemoriW And Not AppSettings.ShowMemoriE Then
            AppSettings.ShowMemoriW = True : AppSettings.ShowMemoriE = True
        End If

        ' Layout code: 4 means the left tick column (ShowMemoriW, ListC1), 8 means the right column
        ' (ShowMemoriE, ListA2), and 12 means both. The two guards above ensure at least one flag
        ' is set, so only 4, 8 or 12 reach the Select.
        AppSettings.MemoriLayout = 0
        If AppSettings.ShowMemoriW Then AppSettings.MemoriLayout += 4
        If AppSettings.ShowMemoriE Then AppSettings.MemoriLayout += 8

        Select Case AppSettings.MemoriLayout
            Case 4
                ' Left ticks only: the narrow 120 px form keeps the controls at their base
                ' positions and hides Label0, the zero beside the right column.
                Me.Width = 120
                MemoriOption(0)
                Me.Label0.Visible = False
            Case 8
                Me.Width = 120
                ' Right ticks only: the controls shift 38 px left and Label0 follows the narrower
                ' form to 111 - (160 - 120) = 71.
                MemoriOption(-38)
                Me.Label20.Visible = False
                Me.Label0.Left = 111 - (160 - Me.Width)
            Case 12
                ' Both columns: the 160 px form gives 111 - 0 = 111 for Label0.
                Me.Width = 160
                MemoriOption(0)
                Me.Label20.Visible = True
                Me.Label0.Left = 111 - (160 - Me.Width)
            Case Else
                AppSettings.MemoriLayout = 12
                AppSettings.ShowMemoriW = True : AppSettings.ShowMemoriE = True
                Me.Width = 160
                MemoriOption(0)
                Me.Label20.Visible = True
                Me.Label0.Left = 111 - (160 - Me.Width)
        End Select

        Me.LineShape0.X2 = Me.Width 'フォームの幅と同じ長さの線にする
        Me.BackColor = AppSettings.BackgroundColor
        Me.Opacity = AppSettings.OpacityPercent / 100

        '長さを設定
        Me.Height = AppSettings.RulerLength

        ' The baseline sits 10 px above the form's bottom and both zero labels 26 px above it, so
        ' a length of 800 puts them at 790 and 774; the resize handlers keep the same offsets.
        Me.LineShape0.Y1 = AppSettings.RulerLength - 10     'LineShape0のY座標を変更。横線の高さが決定
        Me.LineShape0.Y2 = Me.LineShape0.Y1

        Me.Label0.Top = AppSettings.RulerLength - 26        'Label0の位置
        Me.Label20.Top = AppSettings.RulerLength - 26       '０(ゼロ)の点

        Me.Refresh()

        ' Snapshot of the form's geometry.
        AppSettings.FormTop = Me.Top : AppSettings.FormLeft = Me.Left : AppSettings.FormHeight = Me.Height : AppSettings.FormWidth = Me.Width

        LabelMove.Text = ""
        AppSettings.LengthComboInitItem = ""
        Me.CmbBairitu.Text = ""
        Me.CmbKijunLength.Text = ""
        ' Zero means no scale has been built yet; CreateMemori sets it after each build.
        PrevScaleFactor = 0

        Dim ichi As Integer

        ' CommandLine is cut to the part from the first comma on, so it is non-empty below only
        ' for a start with comma arguments: "x,3" becomes ",3" and "x" becomes empty.
        ichi = InStr(CommandLine, ",")
        If ichi > 0 Then
            CommandLine = Mid(CommandLine, ichi)
        Else
            CommandLine = ""
        End If

        AppPathFiles = AppPath & "\*.*"
        SpecFileName = "Scale_Spec.ini"
        SpecFilePath = AppPath & "\" & SpecFileName
        '一回目の時
        If CommandLine = "" And Not FileSystem.Dir(SpecFilePath) = "" Then
            FileSystem.Kill(SpecFilePath)
        End If
        If FileSystem.Dir(SpecFilePath) = "" Then
            WriteDefaultScaleSpec(SpecFilePath, 0)
        End If

        ' One argument or none loads section 0 and waits for a calibration click with the cross
        ' cursor.
        If CommandArgCount <= 1 Then
            ReadScaleSpec(SpecFilePath, 0)
            Me.Cursor = Cursors.Cross
        Else
            Dim iDouble As Double
            Dim rHankei, rSokou As Double
            ' The requested section is checked first; Val of a missing key is 0, so a missing
            ' section or a zero in NO, Scale_Factor, Memori_Pitch or Point_Length falls back to
            ' section 0.
            iDouble = Val(AppSettings.ReadIniValue("Scale_NO:" & CInt(CommandArgs(1)), "Scale_Factor", "", SpecFilePath))
            rHankei = Val(AppSettings.ReadIniValue("Scale_NO:" & CInt(CommandArgs(1)), "Memori_Pitch", "", SpecFilePath))
            rSokou = Val(AppSettings.ReadIniValue("Scale_NO:" & CInt(CommandArgs(1)), "Point_Length", "", SpecFilePath))

            If Val(AppSettings.ReadIniValue("Scale_NO:" & CInt(CommandArgs(1)), "NO", "", SpecFilePath)) = 0 Or iDouble = 0 Or rHankei = 0 Or rSokou = 0 Then

                ReadScaleSpec(SpecFilePath, 0)

                If CommandArgCount >= 2 Then
                    ' Lowered to 1 so the rest of Load treats this as a plain start and skips the
                    ' immediate draw.
                    CommandArgCount = 1
                End If
                Me.Cursor = Cursors.Cross
            Else
                ReadScaleSpec(SpecFilePath, CInt(CommandArgs(1)))
                ' The factor is formatted and right-aligned to three characters before selection,
                ' so 50 becomes " 50".
                Me.CmbBairitu.SelectedItem = Microsoft.VisualBasic.Right("   " & Format(AppSettings.ScaleFactor, "##0"), 3)
                Me.Cursor = Cursors.Default
            End If

        End If

        Me.Text = AppSettings.FormCaption

        Me.BackColor = AppSettings.BackgroundColor

        Me.Label5.BackColor = AppSettings.BackgroundColor
        Me.Label3.BackColor = AppSettings.BackgroundColor
        Me.Label2.BackColor = AppSettings.BackgroundColor
        Me.LblMessage.BackColor = AppSettings.BackgroundColor
        Me.ChkIchi.BackColor = AppSettings.BackgroundColor
        Me.ChkSize.BackColor = AppSettings.BackgroundColor
        Me.Opacity = AppSettings.OpacityPercent / 100

        ' For a numbered scale the plain factor text, such as "50", is kept in BairituText and
        ' selected too if the list holds it.
        If CommandArgCount >= 2 Then
            BairituText = CStr(AppSettings.ScaleFactor)
            If Me.CmbBairitu.Items.Contains(CStr(AppSettings.ScaleFactor)) Then Me.CmbBairitu.SelectedItem = CStr(AppSettings.ScaleFactor)
        End If
        ' The saved length is right-aligned to five characters; section 0 never sets
        ' LengthComboInitItem, which was cleared above, so a plain start tries a padded "0".
        Me.CmbKijunLength.SelectedItem = Microsoft.VisualBasic.Right(Space(5) & Val(AppSettings.LengthComboInitItem), 5)
        KijunLength = Val(Me.CmbKijunLength.Text)

        ' When the combo text parses to zero or less, the padded value is written as its text
        ' instead; KijunLength has already been read above.
        If Val(Me.CmbKijunLength.Text) <= 0 Then
            Me.CmbKijunLength.Text = Microsoft.VisualBasic.Right(Space(5) & Val(AppSettings.LengthComboInitItem), 5)
        End If

        Me.LblLengthDisplay.Text = ""

        '定規作成時注意メッセ－ジラベル
        Me.LblMessage.Text = "０の線を下基準に合わせ、基準の寸法位置を左クリックする"
        Me.LblLengthDisplay.Visible = False
        Me.LblMessage.Visible = True

        ' A plain start waits in calibration mode and a numbered start draws at once. Height -
        ' (PointLength + 10) is the baseline minus PointLength, so CreateMemori gets the same
        ' PointLength back: height 800 and 300 give 490, and 790 - 490 = 300.
        If CommandArgCount <= 1 Then
            KeyMoveEnabled = True
            bln_ScaleLine = False
        Else
            CreateMemori("Y", CInt(Me.Height - (PointLength + 10)))
            Me.LblMessage.Text = ""
            KeyMoveEnabled = True
            bln_ScaleLine = True
        End If

        MouseStartX = 0
        MouseStartY = 0
        Me.BringToFront()
        Me.TopMost() = True
        ' KeyPreview sends arrow, Shift and Escape keys to Scale1_KeyDown even while a child
        ' control has focus.
        Me.KeyPreview = True


    End Sub

    Private Sub Scale1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' In resize mode the layout is left untouched on activation.
        If ChkSize.Checked = True Then Exit Sub

        ' Activation restores the same control positions as Scale1_Resize and puts focus on
        ' ChkIchi.
        Me.Cursor = Cursors.Hand
        Me.BtnESC.Top = 2
        Me.BtnMinimized.Top = 20

        Me.Btn_Up.Top = 106
        Me.Btn_Down.Top = 142
        Me.Btn_Left.Top = 124
        Me.Btn_Right.Top = 124

        Me.BtnHanHaba.Top = 85
        Me.BtnFormWidth.Top = 85

        Me.ChkIchi.Top = 54
        Me.ChkSize.Top = 70
        Me.ChkIchi.Select()
    End Sub

    Private Sub Scale1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        ' A right click opens OptionForm modally; TopMost is turned off while it is open and back
        ' on before this branch returns.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            '右クリックの時、オプション画面を表示
            TopMost() = False
            If My.Forms.OptionForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then

                ' The background is changed and repainted only when the chosen colour differs; the
                ' RGB parts are copied too, because EditOptionCollectY saves those rather than the
                ' colour.
                If AppSettings.BackgroundColor = AppSettings.SecondaryColor Then
                Else
                    AppSettings.BackgroundColor = AppSettings.SecondaryColor
                    AppSettings.BackgroundRed = AppSettings.SecondaryRed
                    AppSettings.BackgroundGreen = AppSettings.SecondaryGreen
                    AppSettings.BackgroundBlue = AppSettings.SecondaryBlue
                    Me.BackColor = AppSettings.BackgroundColor
                    Me.Label5.BackColor = AppSettings.BackgroundColor
                    Me.Label3.BackColor = AppSettings.BackgroundColor
                    Me.Label2.BackColor = AppSettings.BackgroundColor
                    Me.LblMessage.BackColor = AppSettings.BackgroundColor
                    Me.ChkIchi.BackColor = AppSettings.BackgroundColor
                    Me.ChkSize.BackColor = AppSettings.BackgroundColor
                End If

                ' Opacity is kept as a percentage and divided by 100 for the form, so 65 gives
                ' 0.65.
                AppSettings.OpacityPercent = AppSettings.SecondaryOpacityPercent
                Me.Opacity = AppSettings.OpacityPercent / 100

                AppSettings.MoveStepSmall = AppSettings.SecondaryMoveStepSmall
                AppSettings.MoveStepLarge = AppSettings.SecondaryMoveStepLarge
                ' The arrow-key step follows the small move amount. Shift switches it to
                ' MoveStepLarge.
                MoveStep = AppSettings.MoveStepSmall

                ' The new length is applied to the form, baseline and zero labels at once, with
                ' the same 10 px and 26 px offsets as Load.
                Me.Height = AppSettings.SecondaryRulerLength
                LineShape0.Y1 = AppSettings.SecondaryRulerLength - 10
                LineShape0.Y2 = Me.LineShape0.Y1
                Me.Label0.Top = AppSettings.SecondaryRulerLength - 26        'Label0の位置
                Me.Label20.Top = AppSettings.SecondaryRulerLength - 26       '０(ゼロ)の点
                Me.Refresh()

                ' RulerLength is compared before it is overwritten below, so a length change is
                ' still detected here; only a layout or length change redraws the ticks.
                If AppSettings.MemoriLayout <> AppSettings.SecondaryMemoriLayout Or AppSettings.RulerLength <> AppSettings.SecondaryRulerLength Then
                    AppSettings.MemoriLayout = AppSettings.SecondaryMemoriLayout : AppSettings.ShowMemoriN = AppSettings.SecondaryShowMemoriN : AppSettings.ShowMemoriS = AppSettings.SecondaryShowMemoriS
                    AppSettings.ShowMemoriW = AppSettings.SecondaryShowMemoriW : AppSettings.ShowMemoriE = AppSettings.SecondaryShowMemoriE

                    ' Ticks are redrawn only when both combos hold positive numbers; otherwise the
                    ' new flags are stored and nothing is redrawn.
                    If Val(Me.CmbBairitu.Text) > 0 And Val(Me.CmbKijunLength.Text) > 0 Then

                        ' Same normalisation as in Load, so the Select below sees 4, 8 or 12.
                        If AppSettings.MemoriLayout <= 0 Then
                            AppSettings.ShowMemoriW = True : AppSettings.ShowMemoriE = True
                        End If

                        If Not AppSettings.ShowMemoriW And Not AppSettings.ShowMemoriE Then
                            AppSettings.ShowMemoriW = True : AppSettings.ShowMemoriE = True
                        End If

                        AppSettings.MemoriLayout = 0
                        If AppSettings.ShowMemoriW Then AppSettings.MemoriLayout += 4
                        If AppSettings.ShowMemoriE Then AppSettings.MemoriLayout += 8

                        Me.Label0.Visible = True : Me.Label20.Visible = True
                        Select Case AppSettings.MemoriLayout

                            Case 4
                                Me.Width = 120
                                MemoriOption(0)
                                Me.Label0.Visible = False
                            Case 8
                                Me.Width = 120
                                ' Right ticks only: the controls shift 42 px left and Label0 is
                                ' placed at 111.
                                MemoriOption(-42)
                                Me.Label20.Visible = False
                                Me.Label0.Left = 111
                            Case 12
                                Me.Width = 160
                                MemoriOption(0)
                                Me.Label20.Visible = True
                                Me.Label0.Left = 111
                            Case Else
                                AppSettings.MemoriLayout = 12
                                AppSettings.ShowMemoriW = True : AppSettings.ShowMemoriE = True
                                Me.Width = 160
                                MemoriOption(0)
                                Me.Label20.Visible = True
                                Me.Label0.Left = 111
                        End Select

                        ' Set before CreateMemori, whose right-hand ticks are positioned from
                        ' LineShape0.X2.
                        Me.LineShape0.X2 = Me.Width 'フォームの幅と同じ長さの線にする

                        ClearMemori()
                        ' PointLength is kept, so the reference point moves with the new baseline;
                        ' if bln_ScaleCreated is set, CreateMemori also reloads the saved pitch
                        ' and rescales it by the factor ratio.
                        CreateMemori("Y", CInt(Me.Height - (PointLength + 10)))

                    End If
                    Me.Refresh()

                End If

                ' RulerLength is updated only now, after the comparison above, and the whole
                ' option section is then rewritten from the current values.
                AppSettings.RulerLength = AppSettings.SecondaryRulerLength
                EditOptionCollectY(OptionFilePath, 0)

            End If
            Me.BringToFront()
            TopMost() = True
            Exit Sub
        End If

        ' Both drag flags are set on every left press, and MouseMove picks which one applies
        ' according to ChkSize.
        SizeDrag = True
        MoveDrag = True
        MouseStartX = e.X             ' マウスのX座標
        MouseStartY = e.Y             ' マウスのY座標
        'サイズ変更中か否か
        If Me.ChkSize.Checked = True Then
            Exit Sub
        End If

        ' Before the first calibration a click needs both combos filled; after it, this check is
        ' skipped.
        If bln_FirstClick Then
            If Trim(Me.CmbKijunLength.Text) = "" Or Trim(Me.CmbBairitu.Text) = "" Then
                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.Cross
        ' The button caption doubles as the mode: "基準寸法合せ" is set by CreateMemori and means
        ' reading, and the caption set by BtnMemoriAwase_Click means the next click calibrates.
        If Me.BtnMemoriAwase.Text = "基準寸法合せ" Then
            '表示されている"長さ"をマウスの位置で更新
            LblLengthDisplay.Text = "長さ　" & Format((LineShape0.Y1 - e.Y) / MemoriPitch / 100 * 1000, "###,###")
            ' The readout just computed is the pixel distance over MemoriPitch, times 10, so 300
            ' px above the baseline at pitch 0.75 gives "4,000". The marker is hidden first on
            ' every click.
            LineShape1.Visible = False
            Me.LblMessage.Visible = False
            Me.LblLengthDisplay.Visible = True

            ' Clicks alternate: one places the marker at the click and freezes the readout, and
            ' the next only clears the flag, leaving the marker hidden so that hovering updates
            ' the readout again.
            If bln_ScaleLine Then
                bln_ScaleLine = False
            Else
                bln_ScaleLine = True
                LineShape1.Y1 = e.Y
                LineShape1.Y2 = LineShape1.Y1
                LineShape1.Visible = True
                Me.Refresh()
            End If

        Else
            '基準寸法合せ中の場合
            KijunLength = Val(Me.CmbKijunLength.Text)


            ' A length of zero, which also covers an empty or non-numeric combo, is refused
            ' because it is the divisor just below.
            If KijunLength <= 0 Then
                MsgBox("目盛合せのための長さを選択して下さい", MsgBoxStyle.Critical, "")
                Exit Sub
            Else
                '始点と終点のＹの大きさ(定規の長さ）を設定
                PointLength = LineShape0.Y1 - e.Y
                ' The pitch makes the clicked distance equal KijunLength: a click 300 px above the
                ' baseline with 4000 gives 300 * 10 / 4000 = 0.75, that is 7.5 px per tick and 40
                ' ticks of 100 units.
                MemoriPitch = PointLength * 10 / KijunLength

                ' The geometry snapshot is taken again on each calibration, as in Load.
                AppSettings.FormTop = Me.Top : AppSettings.FormLeft = Me.Left : AppSettings.FormHeight = Me.Height : AppSettings.FormWidth = Me.Width
                ' Cleared so CreateMemori uses the pitch just measured instead of reloading and
                ' rescaling the saved one.
                bln_ScaleCreated = False
                CreateMemori("Y", e.Y)
                Me.LabelMove.Text = ""
                Me.BtnBairitu.Visible = True
                Me.Cursor = Cursors.Cross
                ' From now on a click no longer requires the combos to be filled first.
                bln_FirstClick = False
            End If

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds both tick columns and their number labels from the current calibration. It erases
    ''' the previous ticks first, saves the result to the spec file, and leaves the form in reading
    ''' mode. ProgressForm is shown for the duration and disposed at the end.
    ''' </summary>
    Private Sub CreateMemori(ByVal XY As String, ByVal Y1 As Integer)

        Dim i As Integer
        Dim lineMAIN As Integer
        Dim lineCount As Integer

        LastReferenceY = Y1
        ' ProgressForm is a My.Forms default instance; after the Dispose at the end, the next
        ' access creates a fresh one.
        My.Forms.ProgressForm.Show()

        'ShapeContainer生成
        Dim shapeContainerA As New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        ' ClearMemori must run before MemoriContainer is reassigned below, because it disposes the
        ' container that field still refers to.
        ClearMemori()
        bln_HideAlternateMemori = False
        bln_HideAlternateLabels = False

        'コントロールのParent属性を変更することで
        'フォーム上に配置する
        shapeContainerA.Parent = Me
        ' The new container is kept in the field so the next ClearMemori can dispose it.
        MemoriContainer = shapeContainerA

        ReferenceY = Y1
        ' PointLength always follows the reference point passed in, even when the pitch itself
        ' comes from the spec file.
        PointLength = LineShape0.Y1 - Y1
        ' Integer division drops any remainder below 100, so 4000 and 4050 both give 40.
        MemoriCount = CInt(KijunLength \ 100)

        ' After the first build, the saved count and pitch of section 0 are reloaded and converted
        ' by the factor ratio: pitch 0.75 and count 40 saved at factor 100, with the combo now at
        ' 200, give pitch 1.5 and count 20.
        If bln_ScaleCreated Then
            Dim dblValue As Double = Val(AppSettings.ReadIniValue("Scale_NO:0", "Memori_Count", "", SpecFilePath))
            If dblValue > 0 Then
                MemoriCount = CInt(dblValue)
            End If

            dblValue = Val(AppSettings.ReadIniValue("Scale_NO:0", "Memori_Pitch", "", SpecFilePath))
            If dblValue > 0 Then
                MemoriPitch = dblValue
            End If

            '縮尺による変換
            MemoriCount = CInt(MemoriCount * PrevScaleFactor / Val(Me.CmbBairitu.Text))
            MemoriPitch = (MemoriPitch * Val(Me.CmbBairitu.Text)) / PrevScaleFactor
        End If

        '目盛間隔が狭い時は交互に非表示
        If MemoriPitch >= 0.3 Then
            bln_HideAlternateMemori = False
        Else
            bln_HideAlternateMemori = True
        End If
        If MemoriPitch >= 0.3 Then
            bln_HideAlternateLabels = False
        Else
            bln_HideAlternateLabels = True
        End If

        ' Enough ticks are made to cover the working area height regardless of the form's height:
        ' 1040 px at pitch 0.75 gives CInt(1040 / 7.5) = 139.
        lineCount = CInt(Screen.PrimaryScreen.WorkingArea.Height / (MemoriPitch * 10))

        If AppSettings.ShowMemoriE = True Then
            '右側の目盛ラインの作成
            ReDim ListA2(lineCount - 1)
            ' Ticks 10, 20 and so on are 35 px long and blue, ticks 5, 15 and so on are 29 px and
            ' red, and the rest are 20 px and red; on this side all of them end at the right edge
            ' LineShape0.X2.
            For i = 0 To ListA2.Length - 1

                ListA2(i) = New Microsoft.VisualBasic.PowerPacks.LineShape

                ListA2(i).Parent = shapeContainerA

                ListA2(i).Name = "MemoriLine" & Format(i, "0000")

                ListA2(i).SelectionColor = Color.Coral

                ' Tick i sits (i + 1) steps above the baseline: at pitch 0.75 and baseline 790,
                ' index 9 lands at 790 - 75 = 715.
                ListA2(i).Y1 = CInt(LineShape0.Y1 - MemoriPitch * (i + 1) * 10)
                ListA2(i).Y2 = ListA2(i).Y1
                ListA2(i).X2 = LineShape0.X2

                If (i + 1) Mod 10 = 0 Then
                    ListA2(i).X1 = Me.LineShape0.X2 - 35
                    ListA2(i).BorderColor = Color.Blue
                ElseIf (i + 1) Mod 10 = 5 Then
                    ListA2(i).X1 = Me.LineShape0.X2 - 29
                    ListA2(i).BorderColor = Color.Red
                Else
                    ListA2(i).X1 = Me.LineShape0.X2 - 20
                    ListA2(i).BorderColor = Color.Red
                End If

                ListA2(i).BorderWidth = 1

                '目盛を交互に非表示
                If bln_HideAlternateMemori = True Then
                    ' Even indexes are the odd-numbered ticks 1, 3, 5 and so on, so those are
                    ' hidden and ticks 2, 4 up to 10 stay visible.
                    If i Mod 2 = 0 Then
                        ListA2(i).Visible = False
                    End If
                End If


                ' Each tick raises Line_MouseMove and Line_MouseDown, which find its index by
                ' searching these arrays.
                AddHandler ListA2(i).MouseMove, New MouseEventHandler(AddressOf Me.Line_MouseMove)

                AddHandler ListA2(i).MouseDown, New MouseEventHandler(AddressOf Me.Line_MouseDown)

            Next
        Else
            ' A one-slot array marks this side as not drawn. ClearMemori tests Length > 1 before
            ' disposing.
            ReDim ListA2(0)
        End If

        If AppSettings.ShowMemoriW = True Then
            '左側の目盛ラインの作成
            ReDim ListC1(lineCount - 1)
            ' Mirror of the right column: each tick starts at X = 0, with the same lengths and
            ' colours.
            For i = 0 To ListC1.Length - 1

                ListC1(i) = New Microsoft.VisualBasic.PowerPacks.LineShape
                ListC1(i).Parent = shapeContainerA

                ListC1(i).Name = "MemoriLine2" & Format(i, "0000")

                ListC1(i).SelectionColor = Color.Coral

                ListC1(i).Y1 = CInt(LineShape0.Y1 - MemoriPitch * (i + 1) * 10)
                ListC1(i).Y2 = ListC1(i).Y1

                ListC1(i).X2 = 0
                If (i + 1) Mod 10 = 0 Then
                    ListC1(i).X1 = 35
                    ListC1(i).BorderColor = Color.Blue
                ElseIf (i + 1) Mod 10 = 5 Then
                    ListC1(i).X1 = 29
                    ListC1(i).BorderColor = Color.Red
                Else
                    ListC1(i).X1 = 20
                    ListC1(i).BorderColor = Color.Red
                End If

                ListC1(i).BorderWidth = 1

                '目盛を交互に非表示
                If bln_HideAlternateMemori = True Then
                    If i Mod 2 = 0 Then
                        ListC1(i).Visible = False
                    End If
                End If


                AddHandler ListC1(i).MouseMove, New MouseEventHandler(AddressOf Me.Line_MouseMove)

                AddHandler ListC1(i).MouseDown, New MouseEventHandler(AddressOf Me.Line_MouseDown)

            Next
        Else
            ReDim ListC1(0)
        End If


        '------数字表示------
        lineMAIN = lineCount \ 10 + 1

        ' One number per ten ticks: 139 ticks give lineMAIN = 13 + 1 = 14, so labels 1 to 13 fill
        ' slots 1 to 13 and slot 0 stays empty.
        If AppSettings.ShowMemoriE = True Then
            '数字生成Label配列を生成

            ReDim ListB2(lineMAIN - 1)
            ' Label i is placed i * 10 ticks above Label0, offset by half the label height, so at
            ' pitch 0.75 label 1 is 75 px higher.
            For i = 1 To ListB2.Length - 1
                ListB2(i) = New Label

                ListB2(i).Parent = shapeContainerA

                ListB2(i).Name = "MemoriLabel" & Format(i, "0000")
                ListB2(i).Font = Me.Label0.Font

                ListB2(i).Text = CStr(i)
                ListB2(i).AutoSize = True
                ListB2(i).Top = CInt(Me.Label0.Top - MemoriPitch * i * 10 * 10 + Me.Label0.Height / 2)
                ' Two-digit numbers start 7 px further left than single digits.
                If i < 10 Then
                    ListB2(i).Left = Me.Label0.Left + 3
                Else
                    ListB2(i).Left = Me.Label0.Left - 4
                End If
                ListB2(i).ForeColor = Me.Label0.ForeColor

                '数字を交互に非表示
                If bln_HideAlternateLabels = True Then
                    ' Numbers 1, 3, 5 and so on are hidden, leaving 2, 4 and so on.
                    If i Mod 2 = 1 Then

                        ListB2(i).Visible = False
                    End If
                End If

            Next

        Else
            ReDim ListB2(0)
        End If

        If AppSettings.ShowMemoriW = True Then

            ReDim ListD1(lineMAIN - 1)
            For i = 1 To ListD1.Length - 1
                ListD1(i) = New Label

                ListD1(i).Parent = shapeContainerA

                ListD1(i).Name = "MemoriLabel2" & Format(i, "0000")
                ListD1(i).Font = Me.Label0.Font

                ListD1(i).Text = CStr(i)
                ListD1(i).AutoSize = True
                ListD1(i).Top = CInt(Me.Label0.Top - MemoriPitch * i * 10 * 10 + Me.Label0.Height / 2)
                ' The left-column numbers all share Label20's left edge.
                ListD1(i).Left = Me.Label20.Left

                ListD1(i).ForeColor = Me.Label0.ForeColor
                ListD1(i).ForeColor = Me.Label20.ForeColor


                '数字を交互に非表示
                If bln_HideAlternateLabels = True Then
                    If i Mod 2 = 1 Then

                        ListD1(i).Visible = False
                    End If
                End If

            Next
        Else
            ReDim ListD1(0)
        End If

        ' This reading-mode caption is what Scale1_MouseDown, Scale1_MouseMove and the tick
        ' handlers test for.
        Me.BtnMemoriAwase.Text = "基準寸法合せ"
        Me.BtnMemoriAwase.ForeColor = Color.DarkBlue

        Me.Cursor = Cursors.Default

        Me.LblMessage.Text = ""

        bln_MemoriDrawn = True
        KeyMoveEnabled = True

        ' The scale is saved under the section named by AppSettings.ScaleNumber. ReadScaleSpec sets
        ' ScaleNumber only for a numbered scale.
        SaveScaleSpec(SpecFilePath, AppSettings.ScaleNumber)
        ' The flag and PrevScaleFactor are set together, so the next build's ratio uses the factor
        ' these ticks were made with.
        bln_ScaleCreated = True
        PrevScaleFactor = Val(Me.CmbBairitu.Text)
        ' The combo's text selection is collapsed to the end of its text.
        Me.CmbBairitu.SelectionStart = Len(Me.CmbBairitu.Text)
        Me.CmbBairitu.SelectionLength = 0

        My.Forms.ProgressForm.Dispose()
        Me.ChkIchi.Select()
        Me.BringToFront()
        Me.TopMost() = True
        Me.Refresh()
        Me.ChkSize.Visible = True

    End Sub

    ''' <summary>
    ''' Disposes the tick lines and number labels made by the last CreateMemori, and their container, and
    ''' clears bln_MemoriDrawn. Label slot 0 is skipped because it is never created.
    ''' </summary>
    Private Sub ClearMemori()

        Dim i As Integer                '汎用N

        ' Before the first CreateMemori the arrays are Nothing, so this flag must guard every access to
        ' them.
        If bln_MemoriDrawn Then
            '既存の目盛表示の場合、消してから再度描画。

            If ListA2.Length > 1 Then
                '目盛り消去
                For i = 0 To ListA2.Length - 1
                    ListA2(i).Dispose()
                Next
                '数字の消去
                For i = 1 To ListB2.Length - 1
                    ListB2(i).Dispose()
                Next

            End If

            ' Each side is checked on its own, since either one may be a one-slot placeholder.
            If ListC1.Length > 1 Then

                For i = 0 To ListC1.Length - 1
                    ListC1(i).Dispose()
                Next

                '数字の消去                                  
                For i = 1 To ListD1.Length - 1
                    ListD1(i).Dispose()
                Next

            End If
            ' The container is disposed only when ticks were drawn; each build makes a new one.
            MemoriContainer.Dispose()

        End If

        bln_MemoriDrawn = False


        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Enters calibration mode: the caption changes, the hint returns and the ticks are removed
    ''' until the next left click rebuilds them.
    ''' </summary>
    Private Sub BtnMemoriAwase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMemoriAwase.Click

        ' Text without "㎜" is trimmed, and at four characters or fewer it is given one leading
        ' space, so "4000" becomes " 4000".
        If InStr(Me.CmbKijunLength.Text, "㎜") = 0 Then
            If Len(Trim(Me.CmbKijunLength.Text)) <= 4 Then
                Me.CmbKijunLength.Text = " " & Trim(Me.CmbKijunLength.Text)
            Else
                Me.CmbKijunLength.Text = Trim(Me.CmbKijunLength.Text)
            End If
        End If

        Me.LabelMove.Text = ""
        Me.LblLengthDisplay.Text = ""
        Me.LblMessage.Text = "０の線を下基準に合わせ、基準の寸法位置を左クリックする"
        Me.LblLengthDisplay.Visible = False
        Me.LblMessage.Visible = True
        Me.BtnMemoriAwase.Text = "基準寸法合せ中"
        Me.BtnMemoriAwase.ForeColor = Color.Red
        Me.Cursor = Cursors.Cross

        ' Clearing here means the calibration click in Scale1_MouseDown starts from an empty
        ' ruler.
        ClearMemori()
    End Sub

    ''' <summary>
    ''' Handles three cases. Resize mode adjusts the height, a left-button drag in move mode moves
    ''' the form, and otherwise the pointer's distance from the baseline is shown live.
    ''' </summary>
    Private Sub Scale1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        Dim XPointTemp As Integer
        Dim YPointTemp As Integer

        If ChkSize.Checked Then

            ' The top 20 px band marks a resize from the top; outside both bands the cursor is
            ' reset, but ResizeEdge keeps its last value.
            If Math.Abs(e.Y) <= 20 And ChkSize.Checked = True Then

                Me.Cursor = Cursors.SizeNS
                ResizeEdge = "U"

            Else
                Me.Cursor = Cursors.Default
            End If

            '定規のサイズを変更している時の処理
            Dim HOIHOI As Integer

            '段差の大きさ
            HOIHOI = -(e.Y - MouseStartY)

            ' Within 20 px of the bottom edge the delta keeps its sign, so dragging down grows the
            ' form; everywhere else dragging up grows it.
            If Math.Abs(e.Y - Me.Height) <= 20 And ChkSize.Checked = True Then

                Me.Cursor = Cursors.SizeNS
                HOIHOI = e.Y - MouseStartY
                ResizeEdge = "D"

            End If

            ' Shrinking stops short of a height of 510: at 600 a delta of -50 is allowed because
            ' 600 > 560. Growing stops one pixel before the working area height minus the delta.
            If SizeDrag Then
                If HOIHOI < 0 Then
                    If Me.Height > 510 - HOIHOI Then

                        Me.Height = Me.Height + HOIHOI
                    End If
                Else
                    If Me.Height < Screen.PrimaryScreen.WorkingArea.Height - HOIHOI - 1 Then

                        Me.Height = Me.Height + HOIHOI

                        If ResizeEdge = "U" Then

                            ' When resizing from the top, the form also moves up by the growth, so
                            ' its bottom edge stays where it is on screen.
                            Me.Top = Me.Top - HOIHOI
                        End If

                    End If

                End If
            End If

            ' The start point follows the pointer on every event, so the next delta is measured
            ' from here.
            MouseStartX = e.X             ' マウスのX座標
            MouseStartY = e.Y             ' マウスのY座標

            Exit Sub
        End If

        If MoveAllowed And MoveDrag Then
            If EndPrgMove Then Exit Sub
            If Not ChkIchi.Checked Then Exit Sub

            ' (0, 0) is the no-drag value, so a press exactly on the form's top-left pixel does
            ' not start a drag.
            If MouseStartX <> 0 Or MouseStartY <> 0 Then

                EndPrgMove = True

                XPointTemp = e.X - MouseStartX
                YPointTemp = e.Y - MouseStartY

                ' These lines leave the start point unchanged: once the form moves by the same
                ' amount, the pointer is back at that client position, so each event moves the
                ' form only by the new offset.
                MouseStartX = e.X - XPointTemp
                MouseStartY = e.Y - YPointTemp
                Me.Left = Me.Left + XPointTemp
                Me.Top = Me.Top + YPointTemp

                EndPrgMove = False
                Me.BringToFront()
                Me.TopMost() = True

                Exit Sub
            End If

        Else

            ' Outside a drag and in reading mode, the live readout follows the pointer unless a
            ' marker has frozen it; it is shown in black here and in red over a tick.
            If Me.BtnMemoriAwase.Text = "基準寸法合せ" Then
                If Not bln_ScaleLine Then
                    LblLengthDisplay.Text = "長さ　" & Format((LineShape0.Y1 - e.Y) / MemoriPitch / 100 * 1000, "###,###")
                    LblLengthDisplay.ForeColor = Color.Black
                    Me.LblMessage.Visible = False
                    Me.LblLengthDisplay.Visible = True
                End If
            End If
        End If

    End Sub

    Private Sub Scale1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        ' Releasing in resize mode commits the height as the ruler length, moves the baseline and
        ' zero labels to the new bottom and rebuilds the ticks.
        If ChkSize.Checked Then

            AppSettings.RulerLength = Me.Height
            LineShape0.Y1 = Me.Height - 10
            Me.LineShape0.Y2 = Me.LineShape0.Y1
            Me.Label0.Top = Me.LineShape0.Y1 - 16
            Me.Label20.Top = Me.Label0.Top



            Me.LabelMove.Height = Me.LineShape0.Y1 - 1
            KijunLength = Val(Me.CmbKijunLength.Text)

            If Trim(Me.CmbBairitu.Text) <> "" Then

                If Trim(Me.CmbKijunLength.Text) <> "" Then

                    ' The release point becomes the reference, so PointLength is recomputed as the
                    ' baseline minus e.Y.
                    CreateMemori("Y", e.Y)
                End If
            End If

            Me.CmbBairitu.Text = BairituText

            Me.Refresh()
            Me.BringToFront()
            Me.TopMost() = True
        End If

        ' Every release ends both drags and resets the start point to the no-drag value.
        SizeDrag = False
        MoveDrag = False
        MouseStartX = 0
        MouseStartY = 0

        MoveAllowed = True
        Me.Cursor = Cursors.Cross

        LineShape1.BringToFront()
        Me.Refresh()
        ' Checking ChkIchi also unchecks ChkSize through ChkIchi_CheckedChanged, so every release
        ' leaves the form in move mode.
        Me.ChkIchi.Checked = True
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the value of the tick under the pointer: index i reads (i + 1) * 100, so index 9 shows
    ''' "1,000", level with number label 1. The right column is searched before the left.
    ''' </summary>
    Private Sub Line_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If ChkSize.Checked Then Exit Sub
        Dim i As Integer

        If AppSettings.ShowMemoriE Then
            For i = 0 To ListA2.Length - 1
                If sender.Equals(ListA2(i)) Then

                    '定規目盛上を移動時
                    If Me.BtnMemoriAwase.Text = "基準寸法合せ" Then
                        If Not bln_ScaleLine Then
                            LblLengthDisplay.Text = "長さ　" & Format((i + 1) / 10 * 1000, "###,###")
                            LblLengthDisplay.ForeColor = Color.Red
                            Me.LblMessage.Visible = False
                            Me.LblLengthDisplay.Visible = True
                        End If
                    End If

                    Me.BringToFront()
                    Me.TopMost() = True

                    Exit For
                End If
            Next
        End If

        If AppSettings.ShowMemoriW Then
            For i = 0 To ListC1.Length - 1
                If sender.Equals(ListC1(i)) Then

                    '定規目盛上を移動時
                    If Me.BtnMemoriAwase.Text = "基準寸法合せ" Then
                        If Not bln_ScaleLine Then
                            LblLengthDisplay.Text = "長さ　" & Format((i + 1) / 10 * 1000, "###,###")
                            LblLengthDisplay.ForeColor = Color.Red
                            Me.LblMessage.Visible = False
                            Me.LblLengthDisplay.Visible = True
                        End If
                    End If

                    Me.BringToFront()
                    Me.TopMost() = True

                    Exit For
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' In reading mode, clicking a tick freezes the readout at that tick's value and places the
    ''' marker at the click's Y; while a marker is already set, the click changes nothing.
    ''' </summary>
    Private Sub Line_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If ChkSize.Checked Then
            Exit Sub
        End If

        Dim i As Integer

        If AppSettings.ShowMemoriE Then
            For i = 0 To ListA2.Length - 1
                If sender.Equals(ListA2(i)) Then

                    ' Outside reading mode the search stops and the click is ignored.
                    If Me.BtnMemoriAwase.Text <> "基準寸法合せ" Then Exit For

                    If Not bln_ScaleLine Then
                        LblLengthDisplay.Text = "長さ　" & Format((i + 1) / 10 * 1000, "###,###")
                        LblLengthDisplay.ForeColor = Color.Red

                        bln_ScaleLine = True
                        LineShape1.Y1 = e.Y
                        LineShape1.Y2 = LineShape1.Y1
                        LineShape1.Visible = True
                        LineShape1.BringToFront()
                        Me.Refresh()

                        Me.CmbBairitu.Text = BairituText
                        Me.BringToFront()
                        Me.TopMost() = True
                        Exit Sub
                    End If
                    Exit For
                End If
            Next

        End If

        If AppSettings.ShowMemoriW Then
            For i = 0 To ListC1.Length - 1
                If sender.Equals(ListC1(i)) Then

                    If Me.BtnMemoriAwase.Text <> "基準寸法合せ" Then Exit For

                    If Not bln_ScaleLine Then
                        LblLengthDisplay.Text = "長さ　" & Format((i + 1) / 10 * 1000, "###,###")
                        LblLengthDisplay.ForeColor = Color.Red

                        bln_ScaleLine = True
                        LineShape1.Y1 = e.Y
                        LineShape1.Y2 = LineShape1.Y1
                        LineShape1.Visible = True
                        LineShape1.BringToFront()
                        Me.Refresh()

                        Me.CmbBairitu.Text = BairituText
                        Me.BringToFront()
                        Me.TopMost() = True
                        Exit Sub
                    End If
                    Exit For
                End If
            Next

        End If
    End Sub


    ''' <summary>
    ''' Hovering over the baseline or the marker line reads zero while no marker is frozen.
    ''' </summary>
    Private Sub Line_MouseMove_Labl(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LineShape0.MouseMove, LineShape1.MouseMove
        If ChkSize.Checked Then
            Exit Sub
        End If

        If Me.BtnMemoriAwase.Text = "基準寸法合せ" Then
            If Not bln_ScaleLine Then
                LblLengthDisplay.Text = "長さ　" & Format(0, "###,##0")
                LblLengthDisplay.ForeColor = Color.Red
                Me.LblMessage.Visible = False
                Me.LblLengthDisplay.Visible = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter normalises the length text the same way as BtnMemoriAwase_Click and, in calibration
    ''' mode, turns off arrow-key moves and shows the hint again. Handled is set for every key, not
    ''' only Enter.
    ''' </summary>
    Private Sub CmbKijunLength_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
       Handles CmbKijunLength.KeyDown

        If ChkSize.Checked Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            If InStr(Me.CmbKijunLength.Text, "㎜") = 0 Then
                If Len(Trim(Me.CmbKijunLength.Text)) <= 4 Then
                    Me.CmbKijunLength.Text = " " & Trim(Me.CmbKijunLength.Text)
                Else
                    Me.CmbKijunLength.Text = Trim(Me.CmbKijunLength.Text)
                End If
            End If

            If Me.BtnMemoriAwase.Text = "基準寸法合せ中" Then

                ' KeyMoveEnabled stays False until CreateMemori sets it back after the calibration
                ' click.
                KeyMoveEnabled = False

                Me.LblMessage.Text = "０の線を下基準に合わせ、基準の寸法位置を左クリックする"
                Me.LblLengthDisplay.Visible = False
                Me.LblMessage.Visible = True
                Me.Cursor = Cursors.Cross

            End If
            Me.BringToFront()
            Me.TopMost() = True

        End If
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Once a length is chosen, focus moves to ChkIchi.
    ''' </summary>
    Private Sub CmbKijunLength_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbKijunLength.SelectedIndexChanged

        Me.ChkIchi.Select()

        ' In calibration mode arrow-key moves are turned off, as in CmbKijunLength_KeyDown.
        If Me.BtnMemoriAwase.Text = "基準寸法合せ中" Then

            KeyMoveEnabled = False

            Me.LblMessage.Text = "０の線を下基準に合わせ、基準の寸法位置を左クリックする"
            Me.LblLengthDisplay.Visible = False
            Me.LblMessage.Visible = True
            Me.Cursor = Cursors.Cross
            Me.CmbBairitu.Text = BairituText

        End If
        If Trim(Me.CmbKijunLength.Text) <> "" And Trim(Me.CmbBairitu.Text) <> "" Then

            Me.Cursor = Cursors.Cross
        End If


    End Sub


    ''' <summary>
    ''' With KeyPreview set, this handler sees keys before the focused control. Shift switches the
    ''' step to MoveStepLarge until Scale1_KeyUp restores the small step, and the arrows act only
    ''' while KeyMoveEnabled is set.
    ''' </summary>
    Private Sub Scale1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'ESCキーで終了
        If e.KeyCode = Keys.Escape Then
            End
        End If

        'Shiftキーで移動量を大きくする
        If e.KeyCode = Keys.ShiftKey Then

            keyShift = True
            MoveStep = AppSettings.MoveStepLarge
            Exit Sub
        End If

        If KeyMoveEnabled Then
            Select Case e.KeyCode
                Case Keys.Left                       'キーボード左矢印キー

                    Me.CmbBairitu.Refresh()

                    ' The form may move left until only about MoveStep + 10 px of it remain on
                    ' screen: with width 160 and step 1, while Left > -149.
                    If Me.ChkIchi.Checked AndAlso Me.Left > (0 - (Me.Width - MoveStep - 10)) Then

                        Me.Left = Me.Left - MoveStep
                    End If

                    e.Handled = True
                Case Keys.Right                      'キーボード右矢印キー

                    Me.CmbBairitu.Refresh()
                    If Me.ChkIchi.Checked = True Then

                        ' Moving right stops once Left reaches the working area width minus the
                        ' step and 10 px.
                        If Me.Left < (Screen.PrimaryScreen.WorkingArea.Width - MoveStep - 10) Then

                            Me.Left = Me.Left + MoveStep
                        End If

                    End If
                    e.Handled = True

                Case Keys.Up                         'キーボード上矢印キー

                    Me.CmbBairitu.Refresh()

                    If Me.ChkIchi.Checked Then

                        If Me.Top > (0 - (Me.Height - MoveStep - 10)) Then

                            Me.Top = Me.Top - MoveStep

                        End If

                        Me.CmbBairitu.Text = BairituText
                    End If

                    ' In resize mode, Up grows the form by one step while it stays below the
                    ' working area height; the ticks are not rebuilt here.
                    If Me.ChkSize.Checked Then
                        If Me.Height < Screen.PrimaryScreen.WorkingArea.Height - MoveStep Then

                            Me.Height = Me.Height + MoveStep
                            Me.BringToFront()
                            Me.TopMost() = True

                        End If
                    End If

                    e.Handled = True

                Case Keys.Down                       'キーボード下矢印キー

                    Me.CmbBairitu.Refresh()

                    If Me.ChkIchi.Checked = True Then

                        If Me.Top < (Screen.PrimaryScreen.WorkingArea.Height - MoveStep - 10) Then

                            Me.Top = Me.Top + MoveStep
                        End If

                    End If

                    ' In resize mode, Down shrinks the form while its height stays above 510 plus
                    ' the step, the same floor as mouse resizing.
                    If Me.ChkSize.Checked AndAlso Me.Height > 510 + MoveStep Then

                        Me.Height = Me.Height - MoveStep
                        Me.BringToFront()
                        Me.TopMost() = True

                    End If

                    e.Handled = True

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Releasing Shift restores the small step, except in resize mode, where the handler returns
    ''' first.
    ''' </summary>
    Private Sub Scale1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If ChkSize.Checked Then
            Exit Sub
        End If


        If e.KeyCode = Keys.ShiftKey Then
            keyShift = False
            MoveStep = AppSettings.MoveStepSmall

        End If

    End Sub

    ''' <summary>
    ''' Loads one section of the spec file into AppSettings and the pitch fields. Section 0 supplies
    ''' defaults for missing keys and leaves the combos and ScaleNumber alone. A numbered section
    ''' sets ScaleNumber, fills both combos and has no defaults, so its missing numbers read as 0.
    ''' </summary>
    Private Function ReadScaleSpec(ByVal CPath As String, ByVal ScaleNo As Integer) As String
        Dim ret As String = ""

        If ScaleNo = 0 Then
            AppSettings.ScaleXYKubun = AppSettings.ReadIniValue("Scale_NO:0", "Scale_XY_Kubun", "X", SpecFilePath)
            AppSettings.ScaleMemoriN = CInt(AppSettings.ReadIniValue("Scale_NO:0", "Scale_Memori_N", "0", SpecFilePath))
            AppSettings.ScaleMemoriS = CInt(AppSettings.ReadIniValue("Scale_NO:0", "Scale_Memori_S", "0", SpecFilePath))
            AppSettings.ScaleMemoriW = CInt(AppSettings.ReadIniValue("Scale_NO:0", "Scale_Memori_W", "1", SpecFilePath))
            AppSettings.ScaleMemoriE = CInt(AppSettings.ReadIniValue("Scale_NO:0", "Scale_Memori_E", "1", SpecFilePath))
            AppSettings.FormCaption = AppSettings.ReadIniValue("Scale_NO:0", "Form_Caption_String", "PCS 分一x", SpecFilePath)
            AppSettings.FormBackColorName = AppSettings.ReadIniValue("Scale_NO:0", "Form_Back_Color", "LightCyan", SpecFilePath)
            AppSettings.FormOpacity = CInt(AppSettings.ReadIniValue("Scale_NO:0", "Form_Opacity_100", "65", SpecFilePath))
            ' WriteDefaultScaleSpec does not write Scale_Factor, so on a plain start this default
            ' of 100 is what is used.
            AppSettings.ScaleFactor = CDbl(AppSettings.ReadIniValue("Scale_NO:0", "Scale_Factor", "100", SpecFilePath))
            ' These defaults agree with each other: 300 px at pitch 0.75 reads 300 / 0.75 * 10 =
            ' 4000.
            MemoriPitch = Val(AppSettings.ReadIniValue("Scale_NO:0", "Memori_Pitch", "0.75", SpecFilePath))
            PointLength = Val(AppSettings.ReadIniValue("Scale_NO:0", "Point_Length", "300.0", SpecFilePath))
            AppSettings.MemoriLine0Length = Val(AppSettings.ReadIniValue("Scale_NO:0", "MemoriLine0_Length", "0.0", SpecFilePath))
            AppSettings.MemoriLine1Length = Val(AppSettings.ReadIniValue("Scale_NO:0", "MemoriLine1_Length", "0.0", SpecFilePath))
            AppSettings.MemoriLine5Length = Val(AppSettings.ReadIniValue("Scale_NO:0", "MemoriLine5_Length", "0.0", SpecFilePath))
            AppSettings.MemoriLine10Length = Val(AppSettings.ReadIniValue("Scale_NO:0", "MemoriLine10_Length", "0.0", SpecFilePath))
            AppSettings.MemoriLine0Color = AppSettings.ReadIniValue("Scale_NO:0", "MemoriLine0_Color", "", SpecFilePath)
            AppSettings.MemoriLine1Color = AppSettings.ReadIniValue("Scale_NO:0", "MemoriLine1_Color", "", SpecFilePath)
            AppSettings.MemoriLine5Color = AppSettings.ReadIniValue("Scale_NO:0", "MemoriLine5_Color", "", SpecFilePath)
            AppSettings.MemoriLine10Color = AppSettings.ReadIniValue("Scale_NO:0", "MemoriLine10_Color", "", SpecFilePath)
        Else
            AppSettings.ScaleNumber = ScaleNo
            AppSettings.ScaleXYKubun = AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Scale_XY_Kubun", "", SpecFilePath)
            AppSettings.ScaleMemoriN = CInt(Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Scale_Memori_N", "", SpecFilePath)))
            AppSettings.ScaleMemoriS = CInt(Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Scale_Memori_S", "", SpecFilePath)))
            AppSettings.ScaleMemoriW = CInt(Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Scale_Memori_W", "", SpecFilePath)))
            AppSettings.ScaleMemoriE = CInt(Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Scale_Memori_E", "", SpecFilePath)))
            AppSettings.FormCaption = AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Form_Caption_String", "PCS 分一x", SpecFilePath)
            AppSettings.FormBackColorName = AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Form_Back_Color", "", SpecFilePath)
            AppSettings.FormOpacity = CInt(Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Form_Opacity_100", "", SpecFilePath)))
            AppSettings.LengthComboInitItem = AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "LengthCombo_InitItem", "", SpecFilePath)
            ' Values of up to five characters become their number with one leading space, so " 4
            ' m" becomes " 4"; longer values lose the space.
            If Len(AppSettings.LengthComboInitItem) <= 5 Then
                AppSettings.LengthComboInitItem = " " & Val(AppSettings.LengthComboInitItem)
            Else
                AppSettings.LengthComboInitItem = CStr(Val(AppSettings.LengthComboInitItem))
            End If
            AppSettings.LengthComboValue = AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "LengthCombo_Value", "", SpecFilePath)
            If Len(AppSettings.LengthComboValue) <= 5 Then
                AppSettings.LengthComboValue = " " & Val(AppSettings.LengthComboValue)
            Else
                AppSettings.LengthComboValue = CStr(Val(AppSettings.LengthComboValue))
            End If
            Me.CmbKijunLength.Text = AppSettings.LengthComboValue
            Me.Refresh()
            ' Load calls this branch only after checking that Scale_Factor is non-zero, so CDbl
            ' has a number to read here.
            AppSettings.ScaleFactor = CDbl(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Scale_Factor", "", SpecFilePath))
            ' CmbBairitu gets the plain factor text, such as "50"; Load then tries both the padded
            ' and the plain form as list items.
            Me.CmbBairitu.Text = CStr(AppSettings.ScaleFactor)
            MemoriPitch = Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Memori_Pitch", "", SpecFilePath))
            PointLength = Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "Point_Length", "", SpecFilePath))
            AppSettings.MemoriLine0Length = Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "MemoriLine0_Length", "", SpecFilePath))
            AppSettings.MemoriLine1Length = Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "MemoriLine1_Length", "", SpecFilePath))
            AppSettings.MemoriLine5Length = Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "MemoriLine5_Length", "", SpecFilePath))
            AppSettings.MemoriLine10Length = Val(AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "MemoriLine10_Length", "", SpecFilePath))
            AppSettings.MemoriLine0Color = AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "MemoriLine0_Color", "", SpecFilePath)
            AppSettings.MemoriLine1Color = AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "MemoriLine1_Color", "", SpecFilePath)
            AppSettings.MemoriLine5Color = AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "MemoriLine5_Color", "", SpecFilePath)
            AppSettings.MemoriLine10Color = AppSettings.ReadIniValue("Scale_NO:" & ScaleNo, "MemoriLine10_Color", "", SpecFilePath)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Writes the default section 0 only when ScaleNo is 0, returning the last write's result, or
    ''' -1 for any other number.
    ''' </summary>
    Private Function WriteDefaultScaleSpec(ByVal CPath As String, ByVal ScaleNo As Integer) As Integer
        Dim ret As Integer = -1

        If ScaleNo = 0 Then
            ret = AppSettings.WriteIniValue("Scale_NO:0", "NO", "0", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "Scale_XY_Kubun", "Y", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "Scale_Memori_N", "0", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "Scale_Memori_S", "0", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "Scale_Memori_W", "1", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "Scale_Memori_E", "1", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "Form_Back_Color", "LightCyan", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "Form_Opacity_100", "65", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "LengthCombo_InitItem", " 4 m", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "LengthCombo_Value", " 4 m", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "Memori_Pitch", "0.75", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "Point_Length", "300.0", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "MemoriLine0_Length", "", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "MemoriLine1_Length", "", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "MemoriLine5_Length", "", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "MemoriLine10_Length", "", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "MemoriLine0_Color", "", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "MemoriLine1_Color", "", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "MemoriLine5_Color", "", SpecFilePath)
            ret = AppSettings.WriteIniValue("Scale_NO:0", "MemoriLine10_Color", "", SpecFilePath)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Saves the current calibration and the combo texts under section ScaleNo. Memori_Count and
    ''' Memori_Pitch saved here are what CreateMemori reloads before rescaling.
    ''' </summary>
    Private Function SaveScaleSpec(ByVal CPath As String, ByVal ScaleNo As Integer) As Integer
        ' Every key is rewritten on each call, and only the last write's result is returned.
        Dim ret As Integer = -1

        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "NO", CStr(ScaleNo), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Scale_XY_Kubun", AppSettings.ScaleXYKubun, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Scale_Memori_N", CStr(AppSettings.ScaleMemoriN), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Scale_Memori_S", CStr(AppSettings.ScaleMemoriS), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Scale_Memori_W", CStr(AppSettings.ScaleMemoriW), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Scale_Memori_E", CStr(AppSettings.ScaleMemoriE), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Form_Back_Color", AppSettings.FormBackColorName, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Form_Opacity_100", CStr(AppSettings.FormOpacity), SpecFilePath)
        ' Both length keys take the combo text exactly as shown, padding included.
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "LengthCombo_InitItem", Me.CmbKijunLength.Text, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "LengthCombo_Value", Me.CmbKijunLength.Text, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Scale_Factor", Me.CmbBairitu.Text, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Memori_Pitch", CStr(MemoriPitch), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Point_Length", CStr(PointLength), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "Memori_Count", CStr(MemoriCount), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "MemoriLine0_Length", CStr(AppSettings.MemoriLine0Length), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "MemoriLine1_Length", CStr(AppSettings.MemoriLine1Length), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "MemoriLine5_Length", CStr(AppSettings.MemoriLine5Length), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "MemoriLine10_Length", CStr(AppSettings.MemoriLine10Length), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "MemoriLine0_Color", AppSettings.MemoriLine0Color, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "MemoriLine1_Color", AppSettings.MemoriLine1Color, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "MemoriLine5_Color", AppSettings.MemoriLine5Color, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & ScaleNo, "MemoriLine10_Color", AppSettings.MemoriLine10Color, SpecFilePath)

        Return ret
    End Function

    Private Sub CmbSelectedColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSelectedColor.Click
        ColorClicked = True
    End Sub

    Private Sub LabelMove_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelMove.MouseDown
        MoveDrag = True
        MouseStartX = e.X             ' マウスのX座標
        MouseStartY = e.Y             ' マウスのY座標
    End Sub


    ''' <summary>
    ''' Moves the form by the pointer's offset without checking ChkIchi or MoveDrag, so dragging
    ''' LabelMove works in either mode.
    ''' </summary>
    Private Sub LabelMove_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelMove.MouseMove

        If EndPrgMove Then Exit Sub
        If MouseStartX <> 0 Or MouseStartY <> 0 Then
            EndPrgMove = True

            Dim XPointTemp As Integer = e.X - MouseStartX
            Dim YPointTemp As Integer = e.Y - MouseStartY

            MouseStartX = e.X - XPointTemp
            MouseStartY = e.Y - YPointTemp
            '画面の位置を移動する
            Me.Left = Me.Left + XPointTemp
            Me.Top = Me.Top + YPointTemp

            EndPrgMove = False
            Me.BringToFront()
            Me.TopMost() = True

        End If

    End Sub

    Private Sub LabelMove_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelMove.MouseUp

        MouseStartX = 0
        MouseStartY = 0

    End Sub

    ''' <summary>
    ''' Works only in resize mode: switches between the full working area height and 760 px, moves
    ''' the baseline and zero labels, and rebuilds the ticks.
    ''' </summary>
    Private Sub BtnFormWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFormWidth.Click
        '定規長さ

        If Not Me.ChkSize.Checked Then
            Exit Sub
        End If


        If Me.BtnFormWidth.Text = "長尺にする" Then
            Me.Height = Screen.PrimaryScreen.WorkingArea.Height
            Me.BtnFormWidth.Text = "短尺にする"

        Else
            Me.Height = 760
            Me.BtnFormWidth.Text = "長尺にする"

        End If

        Me.LineShape0.Y1 = Me.Height - 10
        Me.LineShape0.Y2 = Me.LineShape0.Y1
        Me.Label0.Top = Me.LineShape0.Y1 - 16
        Me.Label20.Top = Me.Label0.Top



        Me.LabelMove.Height = Me.LineShape0.Y1 - 1

        ' The reference is shifted by the height change so that PointLength stays the same: with a
        ' 1040 px working area and a previous height of 760, the baseline goes from 750 to 1030,
        ' and a reference of 450 becomes 730, still 300 px above it.
        If Me.BtnFormWidth.Text = "短尺にする" Then
            CreateMemori("Y", LastReferenceY + Screen.PrimaryScreen.WorkingArea.Height - 760)
        Else
            CreateMemori("Y", LastReferenceY - Screen.PrimaryScreen.WorkingArea.Height + 760)
        End If

        Me.CmbBairitu.Text = BairituText
        Me.BringToFront()
        Me.TopMost() = True
        Me.Refresh()

    End Sub


    Private Sub BtnESC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnESC.Click
        End
    End Sub

    Private Sub BtnMinimized_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMinimized.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Splits Command() at commas into arrArgs and returns the count, so "A,B,C" gives "A", "B",
    ''' "C" and 3. The caller must pass an array with at least one slot, because element 0 is
    ''' written before any resize.
    ''' </summary>
    Private Function KaisekiCommand(ByRef arrArgs() As String) As Integer
        '機　能：コマンドラインの紐解き
        '戻り値：取り出したパラメーターの数

        Dim intArgs As Integer                  '配列数

        Dim Pos As Integer                      'ポジション
        Dim PosA As Integer                     'ポジション２

        PosA = InStr(Command(), ",")

        intArgs = 0
        If PosA = 0 Then
            '全文字列
            If Trim(Command()) <> "" Then       'その他、パラメーター
                arrArgs(0) = Command()
                intArgs = 1
            End If
        Else
            'レコードを取り出す
            Pos = 0

            ' PosA is searched for in the text after Pos, so Mid uses it as the length of the next
            ' field: for "A,B,C" the second pass has Pos 2 and PosA 2 and takes "B".
            While (PosA > 0)

                'コマンドの抽出
                arrArgs(UBound(arrArgs)) = Mid(Command(), Pos + 1, PosA - 1)
                'カウンター
                intArgs = intArgs + 1

                'Position更新
                Pos = Pos + PosA

                PosA = InStr(Mid(Command(), Pos + 1), ",")
                ReDim Preserve arrArgs(UBound(arrArgs) + 1)
            End While

            arrArgs(UBound(arrArgs)) = Mid(Command(), Pos + 1)

            ' An empty last part, as after a trailing comma, is not counted.
            If arrArgs(UBound(arrArgs)) = "" Then
                ReDim Preserve arrArgs(arrArgs.Count - 1)
            Else
                intArgs = intArgs + 1
            End If
        End If

        KaisekiCommand = intArgs
    End Function

    ''' <summary>
    ''' Once a scale exists, a positive factor is committed to BairituText and the ticks are rebuilt
    ''' at the stored PointLength, so CreateMemori rescales the pitch by the new factor over
    ''' PrevScaleFactor. Zero, empty and negative values are refused with a message.
    ''' </summary>
    Private Sub BtnBairitu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBairitu.Click
        If bln_ScaleCreated Then
            BairituText = Me.CmbBairitu.Text
            If Val(BairituText) = 0 Then
                MsgBox("縮尺の値が、設定されていません。" & vbCrLf & vbCrLf & "縮尺の値を設定してから、やり直して下さい。", MsgBoxStyle.Critical, "縮尺の値なし")
                Exit Sub
            End If

            If Val(BairituText) < 0 Then
                MsgBox("縮尺の値が、不正です。" & vbCrLf & vbCrLf & "縮尺の値を修正してから、やり直して下さい。", MsgBoxStyle.Critical, "縮尺の値が不正")
                Exit Sub
            End If

            bln_ScaleCreated = True

            CreateMemori("Y", CInt(Me.Height - (PointLength + 10)))
        End If
    End Sub

    ''' <summary>
    ''' Makes the same checks as BtnBairitu_Click and commits the text without redrawing.
    ''' </summary>
    Private Sub CmbBairitu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbBairitu.Click
        If bln_ScaleCreated Then
            BairituText = Me.CmbBairitu.Text
            If Val(BairituText) = 0 Then
                MsgBox("縮尺の値が、設定されていません。" & vbCrLf & vbCrLf & "縮尺の値を設定してから、やり直して下さい。", MsgBoxStyle.Critical, "縮尺の値なし")
                Exit Sub
            End If

            If Val(BairituText) < 0 Then
                MsgBox("縮尺の値が、不正です。" & vbCrLf & vbCrLf & "縮尺の値を修正してから、やり直して下さい。", MsgBoxStyle.Critical, "縮尺の値が不正")
                Exit Sub
            End If

            bln_ScaleCreated = True
        End If
    End Sub

    ''' <summary>
    ''' Enter commits the factor text and moves focus to the length combo; Handled is set for every
    ''' key.
    ''' </summary>
    Private Sub CmbBairitu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles CmbBairitu.KeyDown
        If e.KeyCode = Keys.Enter Then
            BairituText = Me.CmbBairitu.Text
            Me.CmbKijunLength.Select()
        End If

        e.Handled = True
    End Sub

    ''' <summary>
    ''' The synthetic Enter goes to the focused control, and when that is CmbBairitu,
    ''' CmbBairitu_KeyDown commits the new value.
    ''' </summary>
    Private Sub CmbBairitu_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbBairitu.SelectedValueChanged
        SendKeys.Send("{ENTER}")
    End Sub

    Private Sub CmbBairitu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbBairitu.SelectedIndexChanged
        BairituText = Me.CmbBairitu.Text
    End Sub

    ''' <summary>
    ''' Writes a new numbered section and starts another process that opens it. A click with no
    ''' colour chosen only reveals CmbSelectedColor and asks for one.
    ''' </summary>
    Private Sub BtnYokoScaleAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnYokoScaleAdd.Click
        Me.CmbSelectedColor.SelectedItem = ""
        Dim D1 As String
        Dim nord As Integer

        '追加する定規の番号
        nord = AppSettings.ScaleNumber + 1

        If Trim(Me.CmbSelectedColor.Text) = "" Then
            CmbSelectedColor.Visible = True
            MsgBox("追加する【分一x】の色を,ボタンの左のリストから選択して再び追加ボタンをクリックして下さい", MsgBoxStyle.Information, "色選択")
            Exit Sub
        End If

        CmbSelectedColor.Visible = False

        Dim Memori_HABA, Memori_NAGASA As Double
        Dim ret As Integer

        ' The new section is numbered one above ScaleNumber; it gets X as Scale_XY_Kubun, only the
        ' S tick flag set, the chosen colour and the current combo texts.
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "NO", CStr(nord), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Scale_XY_Kubun", "X", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Scale_Memori_N", "0", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Scale_Memori_S", "1", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Scale_Memori_W", "0", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Scale_Memori_E", "0", SpecFilePath)

        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Form_Caption_String", "PCS 分一x", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Form_Back_Color", Me.CmbSelectedColor.Text, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Form_Opacity_100", CStr(AppSettings.FormOpacity), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "LengthCombo_InitItem", Me.CmbKijunLength.Text, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "LengthCombo_Value", Me.CmbKijunLength.Text, SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Scale_Factor", Me.CmbBairitu.Text, SpecFilePath)

        ' Pitch and point length are copied from section 0 of the file, not from the current
        ' fields.
        Memori_HABA = Val(AppSettings.ReadIniValue("Scale_NO:0", "Memori_Pitch", "0.0", SpecFilePath))
        Memori_NAGASA = Val(AppSettings.ReadIniValue("Scale_NO:0", "Point_Length", "0.0", SpecFilePath))
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Memori_Pitch", CStr(Memori_HABA), SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Point_Length", CStr(Memori_NAGASA), SpecFilePath)

        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "Memori_Count", CStr(MemoriCount), SpecFilePath)

        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "MemoriLine0_Length", "", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "MemoriLine1_Length", "", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "MemoriLine5_Length", "", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "MemoriLine10_Length", "", SpecFilePath)

        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "MemoriLine0_Color", "", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "MemoriLine1_Color", "", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "MemoriLine5_Color", "", SpecFilePath)
        ret = AppSettings.WriteIniValue("Scale_NO:" & nord, "MemoriLine10_Color", "", SpecFilePath)

        ' The first argument is built from the binary form of the stored start date with its
        ' digits reordered; the reverse reordering is applied in Load's argument branch.
        D1 = CStr(CDate(GetSetting("Microsoft Visual Basic AddIns", "Setup", "Date", "")).ToBinary())

        D1 = Mid(D1, 6, 6) & Microsoft.VisualBasic.Left(D1, 5)

        ' The second argument is the section number; in the new process KaisekiCommand puts it in
        ' CommandArgs(1), and Load opens that section if its values are non-zero.
        Shell("C:\SolnedexBuichi\\SolnedexBuichi.exe " & D1 & "," & nord, AppWinStyle.NormalFocus, False, -1)

        Me.CmbBairitu.Text = BairituText
        Me.ChkIchi.Select()
        Me.BringToFront()
        Me.TopMost() = True
    End Sub

    Private Sub LabelMove2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelMove2.MouseDown
        MouseStartX = e.X             ' マウスのX座標
        MouseStartY = e.Y             ' マウスのY座標

    End Sub

    ''' <summary>
    ''' Moves the form by the pointer's offset in the same way as LabelMove_MouseMove, without
    ''' bringing it to the front.
    ''' </summary>
    Private Sub LabelMove2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelMove2.MouseMove

        If EndPrgMove Then Exit Sub
        If MouseStartX <> 0 Or MouseStartY <> 0 Then
            EndPrgMove = True

            Dim XPointTemp As Integer = e.X - MouseStartX
            Dim YPointTemp As Integer = e.Y - MouseStartY

            MouseStartX = e.X - XPointTemp
            MouseStartY = e.Y - YPointTemp
            '画面の位置を移動する
            Me.Left = Me.Left + XPointTemp
            Me.Top = Me.Top + YPointTemp

            EndPrgMove = False
        End If

    End Sub

    Private Sub LabelMove2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelMove2.MouseUp
        'FORM移動が終了したので
        MouseStartX = 0
        MouseStartY = 0
    End Sub

    Private Sub LabelMove3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelMove3.MouseDown
        MouseStartX = e.X             ' マウスのX座標
        MouseStartY = e.Y             ' マウスのY座標
    End Sub

    ''' <summary>
    ''' Identical to LabelMove2_MouseMove, for the third drag label.
    ''' </summary>
    Private Sub LabelMove3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelMove3.MouseMove

        If EndPrgMove Then Exit Sub
        If MouseStartX <> 0 Or MouseStartY <> 0 Then
            EndPrgMove = True

            Dim XPointTemp As Integer = e.X - MouseStartX
            Dim YPointTemp As Integer = e.Y - MouseStartY

            MouseStartX = e.X - XPointTemp
            MouseStartY = e.Y - YPointTemp
            '画面の位置を移動する
            Me.Left = Me.Left + XPointTemp
            Me.Top = Me.Top + YPointTemp

            EndPrgMove = False
        End If

    End Sub

    Private Sub LabelMove3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelMove3.MouseUp
        'FORM移動が終了したので
        MouseStartX = 0
        MouseStartY = 0
    End Sub

    ''' <summary>
    ''' In move mode the form goes up by one step while Top stays above step + 1, which keeps it
    ''' from leaving the top of the screen.
    ''' </summary>
    Private Sub Btn_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Up.Click
        If ChkIchi.Checked AndAlso Me.Top > (MoveStep + 1) Then

            Me.Top = Me.Top - MoveStep
        End If


        ' In resize mode the height grows by one step while it stays below the working area, and
        ' the ticks are rebuilt when both combos have text.
        If ChkSize.Checked Then
            If Me.Height + MoveStep + 1 < Screen.PrimaryScreen.WorkingArea.Height Then

                Me.Height = Me.Height + MoveStep
                If Trim(Me.CmbBairitu.Text) <> "" And Trim(Me.CmbKijunLength.Text) <> "" Then

                    ' The reference is LastReferenceY minus the working area height plus 760,
                    ' which with a 1040 px working area is 280 px above the last reference.
                    CreateMemori("Y", (LastReferenceY - Screen.PrimaryScreen.WorkingArea.Height + 760))
                End If
                Me.Refresh()
                Me.BringToFront()
                Me.TopMost() = True

            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves down only while the bottom edge stays above the working area, and in resize mode
    ''' shrinks by one step while the height stays above 510 plus the step.
    ''' </summary>
    Private Sub Btn_Down_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Down.Click

        If ChkIchi.Checked Then

            If Me.Top + Me.Height + MoveStep + 1 < Screen.PrimaryScreen.WorkingArea.Height Then

                Me.Top = Me.Top + MoveStep
            End If

        End If

        If ChkSize.Checked AndAlso Me.Height > 510 + MoveStep Then

            Me.Height = Me.Height - MoveStep

            If Trim(Me.CmbBairitu.Text) <> "" And Trim(Me.CmbKijunLength.Text) <> "" Then

                CreateMemori("Y", (LastReferenceY - Screen.PrimaryScreen.WorkingArea.Height + 760))
            End If

            Me.Refresh()
            Me.BringToFront()
            Me.TopMost() = True

        End If

    End Sub

    ''' <summary>
    ''' Uses the same left limit as the Left arrow key.
    ''' </summary>
    Private Sub Btn_Left_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Left.Click
        If ChkIchi.Checked AndAlso Me.Left > (0 - (Me.Width - MoveStep - 10)) Then

            Me.Left = Me.Left - MoveStep

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Uses the same right limit as the Right arrow key.
    ''' </summary>
    Private Sub Btn_Right_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Right.Click
        If ChkIchi.Checked Then
            If Me.Left < (Screen.PrimaryScreen.WorkingArea.Width - MoveStep - 10) Then

                Me.Left = Me.Left + MoveStep

                Exit Sub
            End If
        End If
    End Sub

    Private Sub Scale1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        '各ボタンの表示位置を戻す
        Me.BtnESC.Top = 2
        Me.BtnMinimized.Top = 20

        Me.Btn_Up.Top = 106
        Me.Btn_Down.Top = 142
        Me.Btn_Left.Top = 124
        Me.Btn_Right.Top = 124

        Me.BtnHanHaba.Top = 85
        Me.BtnFormWidth.Top = 85

        Me.ChkIchi.Top = 54
        Me.ChkSize.Top = 70

    End Sub

    ''' <summary>
    ''' Move mode and resize mode exclude each other: checking one unchecks the other, which raises
    ''' the other's CheckedChanged in turn. The left and right buttons only work in move mode.
    ''' </summary>
    Private Sub ChkIchi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkIchi.CheckedChanged
        If ChkIchi.Checked Then
            ChkSize.Checked = False
            BtnZenHaba.Visible = False
            BtnHanHaba.Visible = False

            Btn_Left.Enabled = True
            Btn_Right.Enabled = True
        End If
    End Sub

    Private Sub ChkSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSize.CheckedChanged
        If ChkSize.Checked Then
            'サイズ変更操作ボタンの表示
            BtnZenHaba.Visible = True
            BtnHanHaba.Visible = True

            ChkIchi.Checked = False
            Btn_Left.Enabled = False
            Btn_Right.Enabled = False
        Else
            BtnZenHaba.Visible = False
            BtnHanHaba.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Lets the form be dragged by its labels. LabelMove is also handled by LabelMove_MouseDown, so
    ''' both run; its moves go to LabelMove_MouseMove alone, so that each step moves the form once.
    ''' </summary>
    Private Sub Label_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown, LblLengthDisplay.MouseDown, LblMessage.MouseDown, LabelMove.MouseDown, Label3.MouseDown, Label5.MouseDown
        If ChkSize.Checked Then
            Exit Sub
        End If

        MoveDrag = True
        MouseStartX = e.X             ' マウスのX座標
        MouseStartY = e.Y             ' マウスのY座標

    End Sub

    ''' <summary>
    ''' Drags the form from the labels, only in move mode, by the same offset method as
    ''' Scale1_MouseMove.
    ''' </summary>
    Private Sub Label_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove, LblLengthDisplay.MouseMove, LblMessage.MouseMove, Label3.MouseMove, Label5.MouseMove
        If ChkSize.Checked Then
            Exit Sub
        End If

        If MoveAllowed And MoveDrag Then

            If EndPrgMove Then Exit Sub

            If MouseStartX <> 0 Or MouseStartY <> 0 Then

                If Not Me.ChkIchi.Checked Then
                    Exit Sub
                End If

                EndPrgMove = True

                Dim XPointTemp As Integer = e.X - MouseStartX
                Dim YPointTemp As Integer = e.Y - MouseStartY

                MouseStartX = e.X - XPointTemp
                MouseStartY = e.Y - YPointTemp
                '画面の位置を移動する
                Me.Left = Me.Left + XPointTemp
                Me.Top = Me.Top + YPointTemp

                EndPrgMove = False
                Me.BringToFront()
                Me.TopMost() = True
            End If
        End If

    End Sub

    Private Sub Label_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp, LblLengthDisplay.MouseUp, LblMessage.MouseUp, LabelMove.MouseUp, Label3.MouseUp, Label5.MouseUp
        If ChkSize.Checked Then
            Exit Sub
        End If

        'FORM移動が終了したので
        MoveDrag = False
        MouseStartX = 0
        MouseStartY = 0

    End Sub

    ''' <summary>
    ''' Cursor cues: a cross over the ruler face, the default arrow over buttons and combos, and a
    ''' hand over the labels that drag the form; none of these change in resize mode.
    ''' </summary>
    Private Sub Scale1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        If ChkSize.Checked Then
            Exit Sub
        End If

        Me.Cursor = Cursors.Cross

    End Sub


    Private Sub Control_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnMemoriAwase.MouseHover, CmbKijunLength.MouseHover, BtnFormWidth.MouseHover, BtnESC.MouseHover, BtnMinimized.MouseHover, CmbBairitu.MouseHover, BtnBairitu.MouseHover, Btn_Right.MouseHover, Btn_Down.MouseHover, Btn_Left.MouseHover, Btn_Up.MouseHover, ChkSize.MouseHover, ChkIchi.MouseHover, BtnHanHaba.MouseHover
        If ChkSize.Checked Then
            Exit Sub
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Label_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseHover, LblLengthDisplay.MouseHover, LabelMove.MouseHover, Label3.MouseHover, Label5.MouseHover
        If ChkSize.Checked Then
            Exit Sub
        End If

        Me.Cursor = Cursors.Hand

    End Sub

    ''' <summary>
    ''' Makes the form as tall as the working area at the top of the screen, switches to move mode
    ''' and rebuilds the ticks with the reference shifted as in Btn_Up_Click.
    ''' </summary>
    Private Sub BtnZenHaba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnZenHaba.Click
        '画面の高さいっぱいにする
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        Me.ChkIchi.Checked = True
        Me.Top = 0

        Me.LineShape0.Y1 = Me.Height - 10
        Me.LineShape0.Y2 = Me.LineShape0.Y1
        Me.Label0.Top = Me.LineShape0.Y1 - 16
        Me.Label20.Top = Me.Label0.Top
        Me.LabelMove.Height = Me.LineShape0.Y1 - 1

        If Trim(Me.CmbBairitu.Text) <> "" And Trim(Me.CmbKijunLength.Text) <> "" Then
            CreateMemori("Y", (LastReferenceY - Screen.PrimaryScreen.WorkingArea.Height + 760))
        End If

        Me.CmbBairitu.Text = BairituText
        Me.Refresh()
        Me.BringToFront()
        Me.TopMost() = True

    End Sub

    ''' <summary>
    ''' Half the working area height, so 1040 gives 520, just above the 510 floor used by the other
    ''' resize paths.
    ''' </summary>
    Private Sub BtnHanHaba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHanHaba.Click
        '画面の高さの半分にする
        Me.Height = CInt(Screen.PrimaryScreen.WorkingArea.Height / 2)
        Me.ChkIchi.Checked = True

        Me.LineShape0.Y1 = Me.Height - 10
        Me.LineShape0.Y2 = Me.LineShape0.Y1
        Me.Label0.Top = Me.LineShape0.Y1 - 16
        Me.Label20.Top = Me.Label0.Top
        Me.LabelMove.Height = Me.LineShape0.Y1 - 1

        If Trim(Me.CmbBairitu.Text) <> "" And Trim(Me.CmbKijunLength.Text) <> "" Then
            CreateMemori("Y", (LastReferenceY - Screen.PrimaryScreen.WorkingArea.Height + 760))
        End If

        Me.CmbBairitu.Text = BairituText
        Me.Refresh()
        Me.BringToFront()
        Me.TopMost() = True

    End Sub

    ''' <summary>
    ''' Reads the Y option section of Option.ini into AppSettings. When the file is missing or has
    ''' no 背景色名, it first writes the current AppSettings values into that section.
    ''' </summary>
    Private Function ReadOptionCollect(ByVal CPath As String, ByVal x1 As Integer) As String
        Dim ret As String = ""
        Dim rc As Integer
        Dim strValue As String

        strValue = AppSettings.ReadIniValue("PCS分一オプション_Y", "背景色名", "", OptionFilePath)

        'オプションファイルが無い時は既定値で作成
        If FileSystem.Dir(CPath) = "" Or strValue = "" Then
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "背景色名", "Color.LightCyan", OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "背景色_R", CStr(AppSettings.BackgroundRed), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "背景色_G", CStr(AppSettings.BackgroundGreen), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "背景色_B", CStr(AppSettings.BackgroundBlue), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "透明度", CStr(AppSettings.OpacityPercent), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛配置", CStr(AppSettings.MemoriLayout), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛_N", CStr(AppSettings.ShowMemoriN), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛_S", CStr(AppSettings.ShowMemoriS), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛_W", CStr(AppSettings.ShowMemoriW), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛_E", CStr(AppSettings.ShowMemoriE), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_長さ", CStr(AppSettings.RulerLength), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "移動量_小", CStr(AppSettings.MoveStepSmall), OptionFilePath)
            rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "移動量_大", CStr(AppSettings.MoveStepLarge), OptionFilePath)
        End If

        strValue = AppSettings.ReadIniValue("PCS分一オプション_Y", "背景色_R", "", OptionFilePath)
        Dim strGreen As String = AppSettings.ReadIniValue("PCS分一オプション_Y", "背景色_G", "", OptionFilePath)
        Dim strBlue As String = AppSettings.ReadIniValue("PCS分一オプション_Y", "背景色_B", "", OptionFilePath)

        ' If any RGB part is missing, all three fall back to 192, 255, 255.
        If strValue = "" Or strGreen = "" Or strBlue = "" Then
            AppSettings.BackgroundRed = 192
            AppSettings.BackgroundGreen = 255
            AppSettings.BackgroundBlue = 255
        Else
            AppSettings.BackgroundRed = CInt(strValue)
            AppSettings.BackgroundGreen = CInt(strGreen)
            AppSettings.BackgroundBlue = CInt(strBlue)
        End If
        AppSettings.BackgroundColor = Color.FromArgb(AppSettings.BackgroundRed, AppSettings.BackgroundGreen, AppSettings.BackgroundBlue)

        ' The defaults passed for the remaining keys are the current AppSettings values, which are
        ' kept when a key is missing.
        AppSettings.OpacityPercent = CInt(Val(AppSettings.ReadIniValue("PCS分一オプション_Y", "透明度", CStr(AppSettings.OpacityPercent), OptionFilePath)))
        AppSettings.MemoriLayout = CInt(AppSettings.ReadIniValue("PCS分一オプション_Y", "定規_目盛配置", CStr(AppSettings.MemoriLayout), OptionFilePath))

        strValue = AppSettings.ReadIniValue("PCS分一オプション_Y", "定規_目盛_N", CStr(AppSettings.ShowMemoriN), OptionFilePath)
        If strValue = "True" Or strValue = "False" Then
            AppSettings.ShowMemoriN = CBool(strValue)
        Else
            AppSettings.ShowMemoriN = True
        End If

        strValue = AppSettings.ReadIniValue("PCS分一オプション_Y", "定規_目盛_S", CStr(AppSettings.ShowMemoriS), OptionFilePath)
        If strValue = "True" Or strValue = "False" Then
            AppSettings.ShowMemoriS = CBool(strValue)
        Else
            AppSettings.ShowMemoriS = True
        End If

        ' Unlike N and S, W and E default to False, and Load turns both on when both end up False.
        strValue = AppSettings.ReadIniValue("PCS分一オプション_Y", "定規_目盛_W", CStr(AppSettings.ShowMemoriW), OptionFilePath)
        If strValue = "True" Or strValue = "False" Then
            AppSettings.ShowMemoriW = CBool(strValue)
        Else
            AppSettings.ShowMemoriW = False
        End If

        strValue = AppSettings.ReadIniValue("PCS分一オプション_Y", "定規_目盛_E", CStr(AppSettings.ShowMemoriE), OptionFilePath)
        If strValue = "True" Or strValue = "False" Then
            AppSettings.ShowMemoriE = CBool(strValue)
        Else
            AppSettings.ShowMemoriE = False
        End If

        AppSettings.RulerLength = CInt(AppSettings.ReadIniValue("PCS分一オプション_Y", "定規_長さ", CStr(AppSettings.RulerLength), OptionFilePath))
        AppSettings.MoveStepSmall = CInt(AppSettings.ReadIniValue("PCS分一オプション_Y", "移動量_小", CStr(AppSettings.MoveStepSmall), OptionFilePath))
        AppSettings.MoveStepLarge = CInt(AppSettings.ReadIniValue("PCS分一オプション_Y", "移動量_大", CStr(AppSettings.MoveStepLarge), OptionFilePath))

        Return ret
    End Function

    ''' <summary>
    ''' Writes every live option value back to Option.ini except 背景色名; Scale1_MouseDown calls it
    ''' after the option dialog is accepted.
    ''' </summary>
    Private Function EditOptionCollectY(ByVal CPath As String, ByVal x1 As Integer) As String
        Dim ret As String = ""
        Dim rc As Integer

        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "背景色_R", AppSettings.BackgroundColor.ToString, OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "背景色_R", CStr(AppSettings.BackgroundRed), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "背景色_G", CStr(AppSettings.BackgroundGreen), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "背景色_B", CStr(AppSettings.BackgroundBlue), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "透明度", CStr(AppSettings.OpacityPercent), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛配置", CStr(AppSettings.MemoriLayout), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛_N", CStr(AppSettings.ShowMemoriN), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛_S", CStr(AppSettings.ShowMemoriS), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛_W", CStr(AppSettings.ShowMemoriW), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_目盛_E", CStr(AppSettings.ShowMemoriE), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_長さ", CStr(AppSettings.RulerLength), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "移動量_小", CStr(AppSettings.MoveStepSmall), OptionFilePath)
        rc = AppSettings.WriteIniValue("PCS分一オプション_Y", "移動量_大", CStr(AppSettings.MoveStepLarge), OptionFilePath)

        Return ret
    End Function

    ''' <summary>
    ''' Places the side controls at fixed left positions plus wpix; callers pass 0 when the left
    ''' column is drawn and a negative shift for the right-only layout.
    ''' </summary>
    Private Sub MemoriOption(ByVal wpix As Integer)

        Me.Label5.Left = 52 + wpix
        Me.Label4.Left = -70 + wpix
        Me.Label3.Left = 105 + wpix
        Me.Label2.Left = 66 + wpix
        Me.LblMessage.Left = 50 + wpix
        Me.LblLengthDisplay.Left = 40 + wpix
        Me.CmbBairitu.Left = 43 + wpix
        Me.CmbKijunLength.Left = 43 + wpix
        Me.BtnBairitu.Left = 43 + wpix
        Me.BtnMemoriAwase.Left = 62 + wpix

        Me.ChkIchi.Left = 54 + wpix
        Me.ChkSize.Left = 54 + wpix
        Me.BtnHanHaba.Left = 57 + wpix
        Me.BtnZenHaba.Left = 86 + wpix
        Me.Btn_Left.Left = 50 + wpix
        Me.Btn_Up.Left = 62 + wpix
        Me.Btn_Down.Left = 62 + wpix
        Me.Btn_Right.Left = 80 + wpix
        Me.BtnMinimized.Left = 54 + wpix
        Me.BtnESC.Left = 54 + wpix
    End Sub
End Class
End Namespace
