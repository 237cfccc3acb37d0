Namespace Config
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RulerForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RulerForm))
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape0 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Label0 = New System.Windows.Forms.Label()
        Me.BtnMemoriAwase = New System.Windows.Forms.Button()
        Me.CmbKijunLength = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblLengthDisplay = New System.Windows.Forms.Label()
        Me.LblMessage = New System.Windows.Forms.Label()
        Me.BtnYokoScaleAdd = New System.Windows.Forms.Button()
        Me.CmbSelectedColor = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.LabelMove = New System.Windows.Forms.Label()
        Me.BtnFormWidth = New System.Windows.Forms.Button()
        Me.BtnESC = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnMinimized = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbBairitu = New System.Windows.Forms.ComboBox()
        Me.LabelMove2 = New System.Windows.Forms.Label()
        Me.BtnBairitu = New System.Windows.Forms.Button()
        Me.LabelMove3 = New System.Windows.Forms.Label()
        Me.Btn_Right = New System.Windows.Forms.Button()
        Me.Btn_Down = New System.Windows.Forms.Button()
        Me.Btn_Left = New System.Windows.Forms.Button()
        Me.Btn_Up = New System.Windows.Forms.Button()
        Me.ChkSize = New System.Windows.Forms.CheckBox()
        Me.ChkIchi = New System.Windows.Forms.CheckBox()
        Me.BtnHanHaba = New System.Windows.Forms.Button()
        Me.BtnZenHaba = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1, Me.LineShape0})
        Me.ShapeContainer1.Size = New System.Drawing.Size(160, 760)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.Visible = False
        Me.LineShape1.X1 = 0
        Me.LineShape1.X2 = 160
        Me.LineShape1.Y1 = 473
        Me.LineShape1.Y2 = 473
        '
        'LineShape0
        '
        Me.LineShape0.BorderColor = System.Drawing.Color.Red
        Me.LineShape0.Name = "LineShape0"
        Me.LineShape0.X1 = 0
        Me.LineShape0.X2 = 160
        Me.LineShape0.Y1 = 750
        Me.LineShape0.Y2 = 750
        '
        'Label0
        '
        Me.Label0.AutoSize = True
        Me.Label0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0.Location = New System.Drawing.Point(111, 734)
        Me.Label0.Name = "Label0"
        Me.Label0.Size = New System.Drawing.Size(16, 15)
        Me.Label0.TabIndex = 1
        Me.Label0.Text = "0"
        '
        'BtnMemoriAwase
        '
        Me.BtnMemoriAwase.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnMemoriAwase.ForeColor = System.Drawing.Color.Red
        Me.BtnMemoriAwase.Location = New System.Drawing.Point(62, 343)
        Me.BtnMemoriAwase.Name = "BtnMemoriAwase"
        Me.BtnMemoriAwase.Size = New System.Drawing.Size(27, 92)
        Me.BtnMemoriAwase.TabIndex = 6
        Me.BtnMemoriAwase.Text = "基準寸法合せ中"
        Me.BtnMemoriAwase.UseVisualStyleBackColor = True
        '
        'CmbKijunLength
        '
        Me.CmbKijunLength.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbKijunLength.FormattingEnabled = True
        Me.CmbKijunLength.ItemHeight = 16
        Me.CmbKijunLength.Items.AddRange(New Object() {" 1000", " 1500", " 2000", " 2500", " 3000", " 3500", " 4000", " 4500", " 5000", " 5500", " 6000", " 6500", " 7000", " 7500", " 8000", " 8500", " 9000", " 9500", "10000", "10500", "11000", "11500", "12000", "12500", "13000", "13500", "14000", "14500", "15000", "15500", "16000", "16500", "17000", "17500", "18000", "18500", "19000", "19500", "20000"})
        Me.CmbKijunLength.Location = New System.Drawing.Point(43, 301)
        Me.CmbKijunLength.Name = "CmbKijunLength"
        Me.CmbKijunLength.Size = New System.Drawing.Size(66, 24)
        Me.CmbKijunLength.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(66, 328)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "で"
        '
        'LblLengthDisplay
        '
        Me.LblLengthDisplay.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblLengthDisplay.ForeColor = System.Drawing.Color.Black
        Me.LblLengthDisplay.Location = New System.Drawing.Point(40, 460)
        Me.LblLengthDisplay.Name = "LblLengthDisplay"
        Me.LblLengthDisplay.Size = New System.Drawing.Size(71, 36)
        Me.LblLengthDisplay.TabIndex = 9
        Me.LblLengthDisplay.Text = "LblLengthDisplay"
        Me.LblLengthDisplay.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblMessage
        '
        Me.LblMessage.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMessage.Location = New System.Drawing.Point(50, 487)
        Me.LblMessage.Name = "LblMessage"
        Me.LblMessage.Size = New System.Drawing.Size(59, 110)
        Me.LblMessage.TabIndex = 10
        Me.LblMessage.Text = "LblMessage"
        '
        'BtnYokoScaleAdd
        '
        Me.BtnYokoScaleAdd.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnYokoScaleAdd.Location = New System.Drawing.Point(-47, 487)
        Me.BtnYokoScaleAdd.Name = "BtnYokoScaleAdd"
        Me.BtnYokoScaleAdd.Size = New System.Drawing.Size(64, 24)
        Me.BtnYokoScaleAdd.TabIndex = 12
        Me.BtnYokoScaleAdd.Text = "横追加"
        Me.BtnYokoScaleAdd.UseVisualStyleBackColor = True
        Me.BtnYokoScaleAdd.Visible = False
        '
        'CmbSelectedColor
        '
        Me.CmbSelectedColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmbSelectedColor.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbSelectedColor.FormattingEnabled = True
        Me.CmbSelectedColor.Items.AddRange(New Object() {"LightBlue", "LightCoral", "LightCyan", "LightGoldenrodYellow", "LightGray", "LightGreen", "LightPink", "LightSalmon", "LightSeaGreen", "LightSkyBlue", "LightSlateGray", "LightSteelBlue", "LightYellow", "Lime"})
        Me.CmbSelectedColor.Location = New System.Drawing.Point(-7, 249)
        Me.CmbSelectedColor.Name = "CmbSelectedColor"
        Me.CmbSelectedColor.Size = New System.Drawing.Size(47, 23)
        Me.CmbSelectedColor.TabIndex = 13
        Me.CmbSelectedColor.Text = "色"
        Me.CmbSelectedColor.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(24, 734)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(16, 15)
        Me.Label20.TabIndex = 14
        Me.Label20.Text = "0"
        '
        'LabelMove
        '
        Me.LabelMove.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelMove.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LabelMove.Font = New System.Drawing.Font("メイリオ", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMove.Location = New System.Drawing.Point(125, 0)
        Me.LabelMove.Name = "LabelMove"
        Me.LabelMove.Size = New System.Drawing.Size(32, 749)
        Me.LabelMove.TabIndex = 15
        Me.LabelMove.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMove.Visible = False
        '
        'BtnFormWidth
        '
        Me.BtnFormWidth.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnFormWidth.Location = New System.Drawing.Point(-2, 124)
        Me.BtnFormWidth.Name = "BtnFormWidth"
        Me.BtnFormWidth.Size = New System.Drawing.Size(30, 19)
        Me.BtnFormWidth.TabIndex = 16
        Me.BtnFormWidth.Text = "長尺にする"
        Me.BtnFormWidth.UseVisualStyleBackColor = True
        Me.BtnFormWidth.Visible = False
        '
        'BtnESC
        '
        Me.BtnESC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnESC.Location = New System.Drawing.Point(54, 2)
        Me.BtnESC.Name = "BtnESC"
        Me.BtnESC.Size = New System.Drawing.Size(52, 20)
        Me.BtnESC.TabIndex = 17
        Me.BtnESC.Text = "終了"
        Me.BtnESC.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(105, 258)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "％"
        '
        'BtnMinimized
        '
        Me.BtnMinimized.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnMinimized.Location = New System.Drawing.Point(54, 20)
        Me.BtnMinimized.Name = "BtnMinimized"
        Me.BtnMinimized.Size = New System.Drawing.Size(52, 20)
        Me.BtnMinimized.TabIndex = 20
        Me.BtnMinimized.Text = "最小化"
        Me.BtnMinimized.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(-70, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 86)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Label4"
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(52, 236)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 15)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "縮尺"
        Me.Label5.Visible = False
        '
        'CmbBairitu
        '
        Me.CmbBairitu.Font = New System.Drawing.Font("ＭＳ 明朝", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbBairitu.FormattingEnabled = True
        Me.CmbBairitu.Items.AddRange(New Object() {" 10", " 25", " 50", " 75", "100", "125", "150", "200", "400", "800", "1600", "3200", "6400"})
        Me.CmbBairitu.Location = New System.Drawing.Point(43, 251)
        Me.CmbBairitu.Name = "CmbBairitu"
        Me.CmbBairitu.Size = New System.Drawing.Size(64, 24)
        Me.CmbBairitu.TabIndex = 23
        Me.CmbBairitu.Visible = False
        '
        'LabelMove2
        '
        Me.LabelMove2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelMove2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LabelMove2.Font = New System.Drawing.Font("メイリオ", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMove2.Location = New System.Drawing.Point(0, 517)
        Me.LabelMove2.Name = "LabelMove2"
        Me.LabelMove2.Size = New System.Drawing.Size(26, 98)
        Me.LabelMove2.TabIndex = 25
        Me.LabelMove2.Text = "移　動"
        Me.LabelMove2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMove2.Visible = False
        '
        'BtnBairitu
        '
        Me.BtnBairitu.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnBairitu.Location = New System.Drawing.Point(43, 273)
        Me.BtnBairitu.Name = "BtnBairitu"
        Me.BtnBairitu.Size = New System.Drawing.Size(65, 22)
        Me.BtnBairitu.TabIndex = 101
        Me.BtnBairitu.Text = "縮尺変更"
        Me.BtnBairitu.UseVisualStyleBackColor = True
        '
        'LabelMove3
        '
        Me.LabelMove3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelMove3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LabelMove3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelMove3.Location = New System.Drawing.Point(3, 292)
        Me.LabelMove3.Name = "LabelMove3"
        Me.LabelMove3.Size = New System.Drawing.Size(26, 170)
        Me.LabelMove3.TabIndex = 102
        Me.LabelMove3.Text = "矢印キ｜でも移動可"
        Me.LabelMove3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelMove3.Visible = False
        '
        'Btn_Right
        '
        Me.Btn_Right.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Right.Location = New System.Drawing.Point(80, 124)
        Me.Btn_Right.Name = "Btn_Right"
        Me.Btn_Right.Size = New System.Drawing.Size(29, 19)
        Me.Btn_Right.TabIndex = 106
        Me.Btn_Right.Text = "→"
        Me.Btn_Right.UseVisualStyleBackColor = True
        '
        'Btn_Down
        '
        Me.Btn_Down.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Down.Location = New System.Drawing.Point(61, 142)
        Me.Btn_Down.Name = "Btn_Down"
        Me.Btn_Down.Size = New System.Drawing.Size(36, 19)
        Me.Btn_Down.TabIndex = 105
        Me.Btn_Down.Text = "↓"
        Me.Btn_Down.UseVisualStyleBackColor = True
        '
        'Btn_Left
        '
        Me.Btn_Left.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Left.Location = New System.Drawing.Point(50, 124)
        Me.Btn_Left.Name = "Btn_Left"
        Me.Btn_Left.Size = New System.Drawing.Size(29, 19)
        Me.Btn_Left.TabIndex = 104
        Me.Btn_Left.Text = "←"
        Me.Btn_Left.UseVisualStyleBackColor = True
        '
        'Btn_Up
        '
        Me.Btn_Up.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Btn_Up.Location = New System.Drawing.Point(62, 106)
        Me.Btn_Up.Name = "Btn_Up"
        Me.Btn_Up.Size = New System.Drawing.Size(36, 19)
        Me.Btn_Up.TabIndex = 103
        Me.Btn_Up.Text = "↑"
        Me.Btn_Up.UseVisualStyleBackColor = True
        '
        'ChkSize
        '
        Me.ChkSize.AutoSize = True
        Me.ChkSize.BackColor = System.Drawing.Color.White
        Me.ChkSize.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkSize.Location = New System.Drawing.Point(54, 70)
        Me.ChkSize.Name = "ChkSize"
        Me.ChkSize.Size = New System.Drawing.Size(61, 16)
        Me.ChkSize.TabIndex = 108
        Me.ChkSize.Text = "サイズ"
        Me.ChkSize.UseVisualStyleBackColor = False
        '
        'ChkIchi
        '
        Me.ChkIchi.AutoSize = True
        Me.ChkIchi.BackColor = System.Drawing.Color.White
        Me.ChkIchi.Checked = True
        Me.ChkIchi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkIchi.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkIchi.Location = New System.Drawing.Point(54, 54)
        Me.ChkIchi.Name = "ChkIchi"
        Me.ChkIchi.Size = New System.Drawing.Size(50, 16)
        Me.ChkIchi.TabIndex = 107
        Me.ChkIchi.Text = "位置"
        Me.ChkIchi.UseVisualStyleBackColor = False
        '
        'BtnHanHaba
        '
        Me.BtnHanHaba.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnHanHaba.Location = New System.Drawing.Point(57, 85)
        Me.BtnHanHaba.Name = "BtnHanHaba"
        Me.BtnHanHaba.Size = New System.Drawing.Size(19, 19)
        Me.BtnHanHaba.TabIndex = 109
        Me.BtnHanHaba.Text = "半"
        Me.BtnHanHaba.UseVisualStyleBackColor = True
        Me.BtnHanHaba.Visible = False
        '
        'BtnZenHaba
        '
        Me.BtnZenHaba.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnZenHaba.Location = New System.Drawing.Point(86, 85)
        Me.BtnZenHaba.Name = "BtnZenHaba"
        Me.BtnZenHaba.Size = New System.Drawing.Size(19, 19)
        Me.BtnZenHaba.TabIndex = 110
        Me.BtnZenHaba.Text = "全"
        Me.BtnZenHaba.UseVisualStyleBackColor = True
        Me.BtnZenHaba.Visible = False
        '
        'RulerForm
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.Grip
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(160, 760)
        Me.ControlBox = False
        Me.Controls.Add(Me.ChkSize)
        Me.Controls.Add(Me.BtnZenHaba)
        Me.Controls.Add(Me.BtnFormWidth)
        Me.Controls.Add(Me.BtnHanHaba)
        Me.Controls.Add(Me.ChkIchi)
        Me.Controls.Add(Me.Btn_Right)
        Me.Controls.Add(Me.Btn_Down)
        Me.Controls.Add(Me.Btn_Left)
        Me.Controls.Add(Me.Btn_Up)
        Me.Controls.Add(Me.LabelMove3)
        Me.Controls.Add(Me.BtnBairitu)
        Me.Controls.Add(Me.LabelMove2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CmbBairitu)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LblMessage)
        Me.Controls.Add(Me.LblLengthDisplay)
        Me.Controls.Add(Me.BtnMinimized)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtnMemoriAwase)
        Me.Controls.Add(Me.BtnESC)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.CmbSelectedColor)
        Me.Controls.Add(Me.BtnYokoScaleAdd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbKijunLength)
        Me.Controls.Add(Me.Label0)
        Me.Controls.Add(Me.LabelMove)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("ＭＳ 明朝", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Scale1"
        Me.Opacity = 0.65R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PCS 分一x"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Label0 As System.Windows.Forms.Label
    Friend WithEvents BtnMemoriAwase As System.Windows.Forms.Button
    Friend WithEvents CmbKijunLength As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblLengthDisplay As System.Windows.Forms.Label
    Friend WithEvents LblMessage As System.Windows.Forms.Label
    Friend WithEvents BtnYokoScaleAdd As System.Windows.Forms.Button
    Friend WithEvents CmbSelectedColor As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents LabelMove As System.Windows.Forms.Label
    Friend WithEvents BtnFormWidth As System.Windows.Forms.Button
    Friend WithEvents BtnESC As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnMinimized As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbBairitu As System.Windows.Forms.ComboBox
    Friend WithEvents LabelMove2 As System.Windows.Forms.Label
    Friend WithEvents BtnBairitu As System.Windows.Forms.Button
    Friend WithEvents LabelMove3 As System.Windows.Forms.Label
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Btn_Right As System.Windows.Forms.Button
    Friend WithEvents Btn_Down As System.Windows.Forms.Button
    Friend WithEvents Btn_Left As System.Windows.Forms.Button
    Friend WithEvents Btn_Up As System.Windows.Forms.Button
    Friend WithEvents ChkSize As System.Windows.Forms.CheckBox
    Friend WithEvents ChkIchi As System.Windows.Forms.CheckBox
    Friend WithEvents BtnHanHaba As System.Windows.Forms.Button
    Friend WithEvents BtnZenHaba As System.Windows.Forms.Button

End Class
End Namespace
