Namespace Config
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbBackColor = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtOpacity = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChkLeft = New System.Windows.Forms.CheckBox()
        Me.ChkRight = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtLength = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtMoveSmall = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtMoveLarge = New System.Windows.Forms.TextBox()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 15)
        Me.Label1.Text = "背景色"
        '
        'CmbBackColor
        '
        Me.CmbBackColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBackColor.Items.AddRange(New Object() {"LightBlue", "LightCoral", "LightCyan", "LightGoldenrodYellow", "LightGray", "LightGreen", "LightPink", "LightSalmon", "LightSeaGreen", "LightSkyBlue", "LightSlateGray", "LightSteelBlue", "LightYellow", "Lime"})
        Me.CmbBackColor.Location = New System.Drawing.Point(98, 12)
        Me.CmbBackColor.Name = "CmbBackColor"
        Me.CmbBackColor.Size = New System.Drawing.Size(150, 20)
        Me.CmbBackColor.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 15)
        Me.Label2.Text = "透明度 (%)"
        '
        'TxtOpacity
        '
        Me.TxtOpacity.Location = New System.Drawing.Point(98, 40)
        Me.TxtOpacity.Name = "TxtOpacity"
        Me.TxtOpacity.Size = New System.Drawing.Size(60, 19)
        Me.TxtOpacity.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 15)
        Me.Label3.Text = "目盛"
        '
        'ChkLeft
        '
        Me.ChkLeft.Location = New System.Drawing.Point(98, 67)
        Me.ChkLeft.Name = "ChkLeft"
        Me.ChkLeft.Size = New System.Drawing.Size(50, 19)
        Me.ChkLeft.TabIndex = 2
        Me.ChkLeft.Text = "左"
        '
        'ChkRight
        '
        Me.ChkRight.Location = New System.Drawing.Point(154, 67)
        Me.ChkRight.Name = "ChkRight"
        Me.ChkRight.Size = New System.Drawing.Size(50, 19)
        Me.ChkRight.TabIndex = 3
        Me.ChkRight.Text = "右"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 15)
        Me.Label4.Text = "長さ"
        '
        'TxtLength
        '
        Me.TxtLength.Location = New System.Drawing.Point(98, 94)
        Me.TxtLength.Name = "TxtLength"
        Me.TxtLength.Size = New System.Drawing.Size(60, 19)
        Me.TxtLength.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 15)
        Me.Label5.Text = "移動量 小"
        '
        'TxtMoveSmall
        '
        Me.TxtMoveSmall.Location = New System.Drawing.Point(98, 121)
        Me.TxtMoveSmall.Name = "TxtMoveSmall"
        Me.TxtMoveSmall.Size = New System.Drawing.Size(60, 19)
        Me.TxtMoveSmall.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 15)
        Me.Label6.Text = "移動量 大"
        '
        'TxtMoveLarge
        '
        Me.TxtMoveLarge.Location = New System.Drawing.Point(98, 148)
        Me.TxtMoveLarge.Name = "TxtMoveLarge"
        Me.TxtMoveLarge.Size = New System.Drawing.Size(60, 19)
        Me.TxtMoveLarge.TabIndex = 6
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(92, 182)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnOK.TabIndex = 7
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(173, 182)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 8
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'OptionForm
        '
        Me.AcceptButton = Me.BtnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(260, 217)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmbBackColor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtOpacity)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ChkLeft)
        Me.Controls.Add(Me.ChkRight)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtLength)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtMoveSmall)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtMoveLarge)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.BtnCancel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "オプション"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbBackColor As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtOpacity As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChkLeft As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRight As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtLength As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtMoveSmall As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtMoveLarge As System.Windows.Forms.TextBox
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button

End Class
End Namespace
