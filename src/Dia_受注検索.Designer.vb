<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dia_受注検索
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dia_受注検索))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lbl_登録件数 = New System.Windows.Forms.Label
        Me.btn_閉じる = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btn_選択 = New System.Windows.Forms.Button
        Me.lbl_Message = New System.Windows.Forms.Label
        Me.dgv_一覧 = New System.Windows.Forms.DataGridView
        Me.txt_条件 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.年度 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.日付 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.得意先名 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.受注金額 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.担当者 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_一覧, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_登録件数
        '
        Me.lbl_登録件数.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl_登録件数.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_登録件数.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.lbl_登録件数.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_登録件数.Location = New System.Drawing.Point(16, 8)
        Me.lbl_登録件数.Name = "lbl_登録件数"
        Me.lbl_登録件数.Size = New System.Drawing.Size(178, 32)
        Me.lbl_登録件数.TabIndex = 34
        Me.lbl_登録件数.Text = "登録件数　XX0　件"
        Me.lbl_登録件数.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_閉じる
        '
        Me.btn_閉じる.Image = CType(resources.GetObject("btn_閉じる.Image"), System.Drawing.Image)
        Me.btn_閉じる.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn_閉じる.Location = New System.Drawing.Point(8, 440)
        Me.btn_閉じる.Name = "btn_閉じる"
        Me.btn_閉じる.Size = New System.Drawing.Size(190, 50)
        Me.btn_閉じる.TabIndex = 1
        Me.btn_閉じる.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.lbl_登録件数)
        Me.Panel1.Controls.Add(Me.btn_閉じる)
        Me.Panel1.Controls.Add(Me.btn_選択)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(712, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(201, 506)
        Me.Panel1.TabIndex = 3
        '
        'btn_選択
        '
        Me.btn_選択.Image = CType(resources.GetObject("btn_選択.Image"), System.Drawing.Image)
        Me.btn_選択.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btn_選択.Location = New System.Drawing.Point(8, 56)
        Me.btn_選択.Name = "btn_選択"
        Me.btn_選択.Size = New System.Drawing.Size(190, 50)
        Me.btn_選択.TabIndex = 0
        Me.btn_選択.UseVisualStyleBackColor = True
        '
        'lbl_Message
        '
        Me.lbl_Message.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbl_Message.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.lbl_Message.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbl_Message.Location = New System.Drawing.Point(8, 8)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(696, 32)
        Me.lbl_Message.TabIndex = 36
        Me.lbl_Message.Text = "メッセージを表示"
        Me.lbl_Message.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgv_一覧
        '
        Me.dgv_一覧.AllowUserToAddRows = False
        Me.dgv_一覧.AllowUserToDeleteRows = False
        Me.dgv_一覧.AllowUserToResizeColumns = False
        Me.dgv_一覧.AllowUserToResizeRows = False
        Me.dgv_一覧.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgv_一覧.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_一覧.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgv_一覧.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_一覧.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.年度, Me.日付, Me.NO, Me.得意先名, Me.受注金額, Me.担当者})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_一覧.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgv_一覧.EnableHeadersVisualStyles = False
        Me.dgv_一覧.Location = New System.Drawing.Point(8, 80)
        Me.dgv_一覧.MultiSelect = False
        Me.dgv_一覧.Name = "dgv_一覧"
        Me.dgv_一覧.ReadOnly = True
        Me.dgv_一覧.RowHeadersVisible = False
        Me.dgv_一覧.RowTemplate.Height = 21
        Me.dgv_一覧.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv_一覧.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_一覧.Size = New System.Drawing.Size(696, 413)
        Me.dgv_一覧.TabIndex = 2
        '
        'txt_条件
        '
        Me.txt_条件.AcceptsReturn = True
        Me.txt_条件.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.txt_条件.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt_条件.Location = New System.Drawing.Point(160, 48)
        Me.txt_条件.MaxLength = 20
        Me.txt_条件.Name = "txt_条件"
        Me.txt_条件.Size = New System.Drawing.Size(544, 21)
        Me.txt_条件.TabIndex = 0
        Me.txt_条件.Text = "あいうえおかきくけこさしすせそたちつてと"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 21)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "条件"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '年度
        '
        Me.年度.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.年度.DefaultCellStyle = DataGridViewCellStyle6
        Me.年度.HeaderText = "年度"
        Me.年度.Name = "年度"
        Me.年度.ReadOnly = True
        Me.年度.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.年度.Width = 45
        '
        '日付
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.日付.DefaultCellStyle = DataGridViewCellStyle7
        Me.日付.HeaderText = "受注日付"
        Me.日付.Name = "日付"
        Me.日付.ReadOnly = True
        Me.日付.Width = 80
        '
        'NO
        '
        Me.NO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NO.DefaultCellStyle = DataGridViewCellStyle8
        Me.NO.HeaderText = "受注№"
        Me.NO.Name = "NO"
        Me.NO.ReadOnly = True
        Me.NO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NO.Width = 60
        '
        '得意先名
        '
        Me.得意先名.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.得意先名.DefaultCellStyle = DataGridViewCellStyle9
        Me.得意先名.HeaderText = "得意先名"
        Me.得意先名.Name = "得意先名"
        Me.得意先名.ReadOnly = True
        Me.得意先名.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.得意先名.Width = 250
        '
        '受注金額
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "C0"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.受注金額.DefaultCellStyle = DataGridViewCellStyle11
        Me.受注金額.HeaderText = "受注金額"
        Me.受注金額.Name = "受注金額"
        Me.受注金額.ReadOnly = True
        Me.受注金額.Width = 80
        '
        '担当者
        '
        Me.担当者.HeaderText = "担当者"
        Me.担当者.Name = "担当者"
        Me.担当者.ReadOnly = True
        '
        'Dia_受注検索
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(913, 506)
        Me.ControlBox = False
        Me.Controls.Add(Me.txt_条件)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbl_Message)
        Me.Controls.Add(Me.dgv_一覧)
        Me.KeyPreview = True
        Me.Name = "Dia_受注検索"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "受注検索"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgv_一覧, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_登録件数 As System.Windows.Forms.Label
    Friend WithEvents btn_閉じる As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_選択 As System.Windows.Forms.Button
    Friend WithEvents lbl_Message As System.Windows.Forms.Label
    Friend WithEvents dgv_一覧 As System.Windows.Forms.DataGridView
    Friend WithEvents txt_条件 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 年度 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 日付 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 得意先名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 受注金額 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 担当者 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
