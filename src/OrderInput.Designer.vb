<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OrderInput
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OrderInput))
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.LblDIsp = New System.Windows.Forms.Label()
        Me.LblTeam = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Code1 = New System.Windows.Forms.TextBox()
        Me.Code2 = New System.Windows.Forms.TextBox()
        Me.Code3 = New System.Windows.Forms.TextBox()
        Me.Code4 = New System.Windows.Forms.TextBox()
        Me.Name4 = New System.Windows.Forms.Label()
        Me.Name3 = New System.Windows.Forms.Label()
        Me.Name2 = New System.Windows.Forms.Label()
        Me.Name1 = New System.Windows.Forms.Label()
        Me.Kana4 = New System.Windows.Forms.Label()
        Me.Kana3 = New System.Windows.Forms.Label()
        Me.Kana2 = New System.Windows.Forms.Label()
        Me.Kana1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblIchiran = New System.Windows.Forms.Label()
        Me.CmbName = New System.Windows.Forms.ComboBox()
        Me.lblEnter = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave.Location = New System.Drawing.Point(296, 313)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(85, 36)
        Me.BtnSave.TabIndex = 4
        Me.BtnSave.Text = "変更保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Location = New System.Drawing.Point(387, 313)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(85, 36)
        Me.BtnCancel.TabIndex = 5
        Me.BtnCancel.Text = "キャンセル" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ESC)"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'LblDIsp
        '
        Me.LblDIsp.AutoSize = True
        Me.LblDIsp.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblDIsp.Location = New System.Drawing.Point(12, 9)
        Me.LblDIsp.Name = "LblDIsp"
        Me.LblDIsp.Size = New System.Drawing.Size(119, 19)
        Me.LblDIsp.TabIndex = 2
        Me.LblDIsp.Text = "競技のタイトル"
        '
        'LblTeam
        '
        Me.LblTeam.AutoSize = True
        Me.LblTeam.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTeam.Location = New System.Drawing.Point(39, 35)
        Me.LblTeam.Name = "LblTeam"
        Me.LblTeam.Size = New System.Drawing.Size(89, 22)
        Me.LblTeam.TabIndex = 3
        Me.LblTeam.Text = "チーム名"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(93, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 19)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "第１泳者"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(93, 149)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 19)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "第２泳者"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(93, 206)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 19)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "第３泳者"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(93, 263)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 19)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "第４泳者"
        '
        'Code1
        '
        Me.Code1.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Code1.Location = New System.Drawing.Point(178, 89)
        Me.Code1.Name = "Code1"
        Me.Code1.Size = New System.Drawing.Size(80, 26)
        Me.Code1.TabIndex = 0
        Me.Code1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Code2
        '
        Me.Code2.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Code2.Location = New System.Drawing.Point(178, 146)
        Me.Code2.Name = "Code2"
        Me.Code2.Size = New System.Drawing.Size(80, 26)
        Me.Code2.TabIndex = 1
        Me.Code2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Code3
        '
        Me.Code3.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Code3.Location = New System.Drawing.Point(178, 203)
        Me.Code3.Name = "Code3"
        Me.Code3.Size = New System.Drawing.Size(80, 26)
        Me.Code3.TabIndex = 2
        Me.Code3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Code4
        '
        Me.Code4.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Code4.Location = New System.Drawing.Point(178, 260)
        Me.Code4.Name = "Code4"
        Me.Code4.Size = New System.Drawing.Size(80, 26)
        Me.Code4.TabIndex = 3
        Me.Code4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Name4
        '
        Me.Name4.AutoSize = True
        Me.Name4.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name4.Location = New System.Drawing.Point(264, 263)
        Me.Name4.Name = "Name4"
        Me.Name4.Size = New System.Drawing.Size(117, 19)
        Me.Name4.TabIndex = 15
        Me.Name4.Text = "第４泳者氏名"
        '
        'Name3
        '
        Me.Name3.AutoSize = True
        Me.Name3.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name3.Location = New System.Drawing.Point(264, 206)
        Me.Name3.Name = "Name3"
        Me.Name3.Size = New System.Drawing.Size(117, 19)
        Me.Name3.TabIndex = 14
        Me.Name3.Text = "第３泳者氏名"
        '
        'Name2
        '
        Me.Name2.AutoSize = True
        Me.Name2.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name2.Location = New System.Drawing.Point(264, 149)
        Me.Name2.Name = "Name2"
        Me.Name2.Size = New System.Drawing.Size(117, 19)
        Me.Name2.TabIndex = 13
        Me.Name2.Text = "第２泳者氏名"
        '
        'Name1
        '
        Me.Name1.AutoSize = True
        Me.Name1.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name1.Location = New System.Drawing.Point(264, 92)
        Me.Name1.Name = "Name1"
        Me.Name1.Size = New System.Drawing.Size(117, 19)
        Me.Name1.TabIndex = 12
        Me.Name1.Text = "第１泳者氏名"
        '
        'Kana4
        '
        Me.Kana4.AutoSize = True
        Me.Kana4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kana4.Location = New System.Drawing.Point(280, 243)
        Me.Kana4.Name = "Kana4"
        Me.Kana4.Size = New System.Drawing.Size(99, 16)
        Me.Kana4.TabIndex = 19
        Me.Kana4.Text = "第４泳者氏名"
        '
        'Kana3
        '
        Me.Kana3.AutoSize = True
        Me.Kana3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kana3.Location = New System.Drawing.Point(280, 186)
        Me.Kana3.Name = "Kana3"
        Me.Kana3.Size = New System.Drawing.Size(99, 16)
        Me.Kana3.TabIndex = 18
        Me.Kana3.Text = "第３泳者氏名"
        '
        'Kana2
        '
        Me.Kana2.AutoSize = True
        Me.Kana2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kana2.Location = New System.Drawing.Point(280, 129)
        Me.Kana2.Name = "Kana2"
        Me.Kana2.Size = New System.Drawing.Size(99, 16)
        Me.Kana2.TabIndex = 17
        Me.Kana2.Text = "第２泳者氏名"
        '
        'Kana1
        '
        Me.Kana1.AutoSize = True
        Me.Kana1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Kana1.Location = New System.Drawing.Point(280, 72)
        Me.Kana1.Name = "Kana1"
        Me.Kana1.Size = New System.Drawing.Size(99, 16)
        Me.Kana1.TabIndex = 16
        Me.Kana1.Text = "第１泳者氏名"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Red
        Me.Button1.Location = New System.Drawing.Point(387, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 36)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "全消去"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(41, 313)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(239, 12)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "「変更保存」ボタンを押すとデータが更新されます。"
        '
        'lblIchiran
        '
        Me.lblIchiran.AutoSize = True
        Me.lblIchiran.Location = New System.Drawing.Point(41, 337)
        Me.lblIchiran.Name = "lblIchiran"
        Me.lblIchiran.Size = New System.Drawing.Size(189, 12)
        Me.lblIchiran.TabIndex = 22
        Me.lblIchiran.Text = "F1キーを押すと一覧から選択できます。"
        Me.lblIchiran.Visible = False
        '
        'CmbName
        '
        Me.CmbName.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbName.FormattingEnabled = True
        Me.CmbName.Location = New System.Drawing.Point(178, 35)
        Me.CmbName.Name = "CmbName"
        Me.CmbName.Size = New System.Drawing.Size(294, 27)
        Me.CmbName.TabIndex = 23
        Me.CmbName.Visible = False
        '
        'lblEnter
        '
        Me.lblEnter.AutoSize = True
        Me.lblEnter.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEnter.Location = New System.Drawing.Point(280, 16)
        Me.lblEnter.Name = "lblEnter"
        Me.lblEnter.Size = New System.Drawing.Size(205, 16)
        Me.lblEnter.TabIndex = 24
        Me.lblEnter.Text = "Enterキーを押して確定します。"
        Me.lblEnter.Visible = False
        '
        'OrderInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 361)
        Me.Controls.Add(Me.lblEnter)
        Me.Controls.Add(Me.CmbName)
        Me.Controls.Add(Me.lblIchiran)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Kana4)
        Me.Controls.Add(Me.Kana3)
        Me.Controls.Add(Me.Kana2)
        Me.Controls.Add(Me.Kana1)
        Me.Controls.Add(Me.Name4)
        Me.Controls.Add(Me.Name3)
        Me.Controls.Add(Me.Name2)
        Me.Controls.Add(Me.Name1)
        Me.Controls.Add(Me.Code4)
        Me.Controls.Add(Me.Code3)
        Me.Controls.Add(Me.Code2)
        Me.Controls.Add(Me.Code1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblTeam)
        Me.Controls.Add(Me.LblDIsp)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OrderInput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "リレーオーダーを入力します。"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnSave As Button
    Friend WithEvents BtnCancel As Button
    Friend WithEvents LblDIsp As Label
    Friend WithEvents LblTeam As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Code1 As TextBox
    Friend WithEvents Code2 As TextBox
    Friend WithEvents Code3 As TextBox
    Friend WithEvents Code4 As TextBox
    Friend WithEvents Name4 As Label
    Friend WithEvents Name3 As Label
    Friend WithEvents Name2 As Label
    Friend WithEvents Name1 As Label
    Friend WithEvents Kana4 As Label
    Friend WithEvents Kana3 As Label
    Friend WithEvents Kana2 As Label
    Friend WithEvents Kana1 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents lblIchiran As Label
    Friend WithEvents CmbName As ComboBox
    Friend WithEvents lblEnter As Label
End Class
