<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.lblKaijo = New System.Windows.Forms.Label()
        Me.lblKaisai = New System.Windows.Forms.Label()
        Me.lblPlace = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lbl大会名 = New System.Windows.Forms.Label()
        Me.chkLong = New System.Windows.Forms.CheckBox()
        Me.DGV = New System.Windows.Forms.DataGridView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtnReFlesh = New System.Windows.Forms.Button()
        Me.DGVDetail = New System.Windows.Forms.DataGridView()
        Me.TbxMes = New System.Windows.Forms.TextBox()
        Me.DGVMember = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CbxCheckExactly = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.RelayRefleshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblChangeTime = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVMember, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Location = New System.Drawing.Point(688, 39)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(54, 12)
        Me.lblStartDate.TabIndex = 415
        Me.lblStartDate.Text = "StartDate"
        Me.lblStartDate.Visible = False
        '
        'lblKaijo
        '
        Me.lblKaijo.AutoSize = True
        Me.lblKaijo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaijo.Location = New System.Drawing.Point(532, 16)
        Me.lblKaijo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblKaijo.Name = "lblKaijo"
        Me.lblKaijo.Size = New System.Drawing.Size(39, 16)
        Me.lblKaijo.TabIndex = 413
        Me.lblKaijo.Text = "会場"
        Me.lblKaijo.Visible = False
        '
        'lblKaisai
        '
        Me.lblKaisai.AutoSize = True
        Me.lblKaisai.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaisai.Location = New System.Drawing.Point(532, 36)
        Me.lblKaisai.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblKaisai.Name = "lblKaisai"
        Me.lblKaisai.Size = New System.Drawing.Size(55, 16)
        Me.lblKaisai.TabIndex = 412
        Me.lblKaisai.Text = "開催日"
        Me.lblKaisai.Visible = False
        '
        'lblPlace
        '
        Me.lblPlace.AutoSize = True
        Me.lblPlace.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPlace.Location = New System.Drawing.Point(615, 13)
        Me.lblPlace.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPlace.Name = "lblPlace"
        Me.lblPlace.Size = New System.Drawing.Size(47, 19)
        Me.lblPlace.TabIndex = 411
        Me.lblPlace.Text = "会場"
        Me.lblPlace.Visible = False
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDate.Location = New System.Drawing.Point(615, 32)
        Me.lblDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(66, 19)
        Me.lblDate.TabIndex = 410
        Me.lblDate.Text = "開催日"
        Me.lblDate.Visible = False
        '
        'lbl大会名
        '
        Me.lbl大会名.AutoSize = True
        Me.lbl大会名.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl大会名.Location = New System.Drawing.Point(27, 21)
        Me.lbl大会名.Name = "lbl大会名"
        Me.lbl大会名.Size = New System.Drawing.Size(66, 19)
        Me.lbl大会名.TabIndex = 409
        Me.lbl大会名.Text = "大会名"
        '
        'chkLong
        '
        Me.chkLong.AutoSize = True
        Me.chkLong.Location = New System.Drawing.Point(31, 26)
        Me.chkLong.Name = "chkLong"
        Me.chkLong.Size = New System.Drawing.Size(60, 16)
        Me.chkLong.TabIndex = 414
        Me.chkLong.Text = "長水路"
        Me.chkLong.UseVisualStyleBackColor = True
        Me.chkLong.Visible = False
        '
        'DGV
        '
        Me.DGV.AllowUserToAddRows = False
        Me.DGV.AllowUserToDeleteRows = False
        Me.DGV.AllowUserToResizeRows = False
        Me.DGV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGV.Location = New System.Drawing.Point(12, 59)
        Me.DGV.MultiSelect = False
        Me.DGV.Name = "DGV"
        Me.DGV.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGV.RowHeadersVisible = False
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(3)
        Me.DGV.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DGV.RowTemplate.Height = 21
        Me.DGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV.Size = New System.Drawing.Size(442, 476)
        Me.DGV.TabIndex = 416
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(957, 588)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 41)
        Me.Button1.TabIndex = 417
        Me.Button1.Text = "終了"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BtnReFlesh
        '
        Me.BtnReFlesh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnReFlesh.Location = New System.Drawing.Point(31, 541)
        Me.BtnReFlesh.Name = "BtnReFlesh"
        Me.BtnReFlesh.Size = New System.Drawing.Size(224, 41)
        Me.BtnReFlesh.TabIndex = 418
        Me.BtnReFlesh.Text = "最新情報に更新"
        Me.BtnReFlesh.UseVisualStyleBackColor = True
        '
        'DGVDetail
        '
        Me.DGVDetail.AllowUserToAddRows = False
        Me.DGVDetail.AllowUserToDeleteRows = False
        Me.DGVDetail.AllowUserToResizeRows = False
        Me.DGVDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGVDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVDetail.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGVDetail.Location = New System.Drawing.Point(460, 59)
        Me.DGVDetail.MultiSelect = False
        Me.DGVDetail.Name = "DGVDetail"
        Me.DGVDetail.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVDetail.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DGVDetail.RowHeadersVisible = False
        DataGridViewCellStyle6.Padding = New System.Windows.Forms.Padding(3)
        Me.DGVDetail.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DGVDetail.RowTemplate.Height = 21
        Me.DGVDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVDetail.Size = New System.Drawing.Size(316, 523)
        Me.DGVDetail.TabIndex = 419
        '
        'TbxMes
        '
        Me.TbxMes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TbxMes.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TbxMes.Location = New System.Drawing.Point(782, 229)
        Me.TbxMes.Multiline = True
        Me.TbxMes.Name = "TbxMes"
        Me.TbxMes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TbxMes.Size = New System.Drawing.Size(270, 353)
        Me.TbxMes.TabIndex = 420
        '
        'DGVMember
        '
        Me.DGVMember.AllowUserToAddRows = False
        Me.DGVMember.AllowUserToDeleteRows = False
        Me.DGVMember.AllowUserToResizeRows = False
        Me.DGVMember.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVMember.DefaultCellStyle = DataGridViewCellStyle7
        Me.DGVMember.Location = New System.Drawing.Point(781, 59)
        Me.DGVMember.MultiSelect = False
        Me.DGVMember.Name = "DGVMember"
        Me.DGVMember.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVMember.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DGVMember.RowHeadersVisible = False
        DataGridViewCellStyle9.Padding = New System.Windows.Forms.Padding(3)
        Me.DGVMember.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DGVMember.RowTemplate.Height = 21
        Me.DGVMember.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVMember.Size = New System.Drawing.Size(271, 142)
        Me.DGVMember.TabIndex = 421
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 604)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(226, 12)
        Me.Label2.TabIndex = 424
        Me.Label2.Text = "「←」キーで前競技、「→」キーで次競技を選択"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(495, 601)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(234, 24)
        Me.Label3.TabIndex = 425
        Me.Label3.Text = "「↑」キーで前レーン、「↓」キーで次レーンを選択" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「Enter」キーでオーダーの入力ができます"
        '
        'CbxCheckExactly
        '
        Me.CbxCheckExactly.AutoSize = True
        Me.CbxCheckExactly.Checked = True
        Me.CbxCheckExactly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CbxCheckExactly.Location = New System.Drawing.Point(911, 207)
        Me.CbxCheckExactly.Name = "CbxCheckExactly"
        Me.CbxCheckExactly.Size = New System.Drawing.Size(141, 16)
        Me.CbxCheckExactly.TabIndex = 426
        Me.CbxCheckExactly.Text = "入力チェックは厳格にする"
        Me.CbxCheckExactly.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.Location = New System.Drawing.Point(1028, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 24)
        Me.Button2.TabIndex = 427
        Me.Button2.Text = "？"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RelayRefleshTimer
        '
        '
        'lblChangeTime
        '
        Me.lblChangeTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblChangeTime.AutoSize = True
        Me.lblChangeTime.Font = New System.Drawing.Font("MS UI Gothic", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChangeTime.Location = New System.Drawing.Point(307, 552)
        Me.lblChangeTime.Name = "lblChangeTime"
        Me.lblChangeTime.Size = New System.Drawing.Size(0, 19)
        Me.lblChangeTime.TabIndex = 428
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(753, 601)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 12)
        Me.Label4.TabIndex = 431
        Me.Label4.Text = "事由欄をダブルクリックで棄権変更"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1064, 641)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblChangeTime)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CbxCheckExactly)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DGVMember)
        Me.Controls.Add(Me.TbxMes)
        Me.Controls.Add(Me.DGVDetail)
        Me.Controls.Add(Me.BtnReFlesh)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DGV)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.lblKaijo)
        Me.Controls.Add(Me.lblKaisai)
        Me.Controls.Add(Me.lblPlace)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lbl大会名)
        Me.Controls.Add(Me.chkLong)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1080, 680)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "リレーオーダー入力状況チェッカー"
        CType(Me.DGV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVMember, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStartDate As Label
    Friend WithEvents lblKaijo As Label
    Friend WithEvents lblKaisai As Label
    Friend WithEvents lblPlace As Label
    Friend WithEvents lblDate As Label
    Friend WithEvents lbl大会名 As Label
    Friend WithEvents chkLong As CheckBox
    Friend WithEvents DGV As DataGridView
    Friend WithEvents Button1 As Button
    Friend WithEvents BtnReFlesh As Button
    Friend WithEvents DGVDetail As DataGridView
    Friend WithEvents TbxMes As TextBox
    Friend WithEvents DGVMember As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents CbxCheckExactly As CheckBox
    Friend WithEvents Button2 As Button
    Friend WithEvents RelayRefleshTimer As Timer
    Friend WithEvents lblChangeTime As Label
    Friend WithEvents Label4 As Label
End Class
