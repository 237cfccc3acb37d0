Namespace Config
''' <summary>
''' The options dialog. OK puts the choices into the AppSettings Secondary* fields, which the ruler
''' then applies; キャンセル sets nothing.
''' </summary>
Public Class OptionForm

    ''' <summary>
    ''' Shows the current settings each time the dialog opens. No colour name is picked; the combo
    ''' shows the current background colour.
    ''' </summary>
    Private Sub OptionForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub

        Me.CmbBackColor.SelectedIndex = -1
        Me.CmbBackColor.BackColor = AppSettings.BackgroundColor
        Me.TxtOpacity.Text = CStr(AppSettings.OpacityPercent)
        Me.ChkLeft.Checked = AppSettings.ShowMemoriW
        Me.ChkRight.Checked = AppSettings.ShowMemoriE
        Me.TxtLength.Text = CStr(AppSettings.RulerLength)
        Me.TxtMoveSmall.Text = CStr(AppSettings.MoveStepSmall)
        Me.TxtMoveLarge.Text = CStr(AppSettings.MoveStepLarge)
    End Sub

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        ' With no colour name picked the current colour is kept.
        If Me.CmbBackColor.Text = "" Then
            AppSettings.SecondaryColor = AppSettings.BackgroundColor
            AppSettings.SecondaryRed = AppSettings.BackgroundRed
            AppSettings.SecondaryGreen = AppSettings.BackgroundGreen
            AppSettings.SecondaryBlue = AppSettings.BackgroundBlue
        Else
            AppSettings.SecondaryColor = AppSettings.ParseColorName(Me.CmbBackColor.Text)
            AppSettings.SecondaryRed = AppSettings.SecondaryColor.R
            AppSettings.SecondaryGreen = AppSettings.SecondaryColor.G
            AppSettings.SecondaryBlue = AppSettings.SecondaryColor.B
        End If

        AppSettings.SecondaryOpacityPercent = CInt(Val(Me.TxtOpacity.Text))

        ' 4 is the left tick column, 8 the right one and 12 both.
        AppSettings.SecondaryShowMemoriW = Me.ChkLeft.Checked
        AppSettings.SecondaryShowMemoriE = Me.ChkRight.Checked
        AppSettings.SecondaryMemoriLayout = 0
        If Me.ChkLeft.Checked Then AppSettings.SecondaryMemoriLayout += 4
        If Me.ChkRight.Checked Then AppSettings.SecondaryMemoriLayout += 8
        AppSettings.SecondaryShowMemoriN = AppSettings.ShowMemoriN
        AppSettings.SecondaryShowMemoriS = AppSettings.ShowMemoriS

        AppSettings.SecondaryRulerLength = CInt(Val(Me.TxtLength.Text))
        AppSettings.SecondaryMoveStepSmall = CInt(Val(Me.TxtMoveSmall.Text))
        AppSettings.SecondaryMoveStepLarge = CInt(Val(Me.TxtMoveLarge.Text))

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
End Namespace
