<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mFrmTANTO_OUT
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblTITLE = New System.Windows.Forms.Label()
        Me.pnlCd_Kana = New System.Windows.Forms.Panel()
        Me.rdbNm = New System.Windows.Forms.RadioButton()
        Me.rdbCd = New System.Windows.Forms.RadioButton()
        Me.pnlLik = New System.Windows.Forms.Panel()
        Me.rdbPart = New System.Windows.Forms.RadioButton()
        Me.rdbFront = New System.Windows.Forms.RadioButton()
        Me.NnsTxtSearch = New NnsTextBox.NnsTextBox()
        Me.pnlHead = New System.Windows.Forms.Panel()
        Me.dgvBody = New System.Windows.Forms.DataGridView()
        Me.CntFP = New cntFkeyPanel86.cntFkeyPanel86()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblinPnl1_1 = New System.Windows.Forms.Label()
        Me.txtinPnl1_F = New NnsTextBox.NnsTextBox()
        Me.lblinPnl1_T = New System.Windows.Forms.Label()
        Me.lblinPnl1_F = New System.Windows.Forms.Label()
        Me.lblinPnl1_mark = New System.Windows.Forms.Label()
        Me.txtinPnl1_T = New NnsTextBox.NnsTextBox()
        Me.cboinPnl1_F = New System.Windows.Forms.ComboBox()
        Me.cboinPnl1_T = New System.Windows.Forms.ComboBox()
        Me.pnlCd_Kana.SuspendLayout()
        Me.pnlLik.SuspendLayout()
        Me.pnlHead.SuspendLayout()
        CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTITLE
        '
        Me.lblTITLE.BackColor = System.Drawing.Color.Blue
        Me.lblTITLE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTITLE.ForeColor = System.Drawing.Color.Yellow
        Me.lblTITLE.Location = New System.Drawing.Point(8, 4)
        Me.lblTITLE.Name = "lblTITLE"
        Me.lblTITLE.Size = New System.Drawing.Size(780, 28)
        Me.lblTITLE.TabIndex = 78
        Me.lblTITLE.Text = "検索"
        Me.lblTITLE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlCd_Kana
        '
        Me.pnlCd_Kana.Controls.Add(Me.rdbNm)
        Me.pnlCd_Kana.Controls.Add(Me.rdbCd)
        Me.pnlCd_Kana.Location = New System.Drawing.Point(10, 58)
        Me.pnlCd_Kana.Name = "pnlCd_Kana"
        Me.pnlCd_Kana.Size = New System.Drawing.Size(226, 25)
        Me.pnlCd_Kana.TabIndex = 2
        '
        'rdbNm
        '
        Me.rdbNm.AutoSize = True
        Me.rdbNm.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbNm.Location = New System.Drawing.Point(124, 4)
        Me.rdbNm.Name = "rdbNm"
        Me.rdbNm.Size = New System.Drawing.Size(85, 19)
        Me.rdbNm.TabIndex = 0
        Me.rdbNm.TabStop = True
        Me.rdbNm.Text = "名称検索"
        Me.rdbNm.UseVisualStyleBackColor = True
        '
        'rdbCd
        '
        Me.rdbCd.AutoSize = True
        Me.rdbCd.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbCd.Location = New System.Drawing.Point(6, 4)
        Me.rdbCd.Name = "rdbCd"
        Me.rdbCd.Size = New System.Drawing.Size(92, 19)
        Me.rdbCd.TabIndex = 4
        Me.rdbCd.TabStop = True
        Me.rdbCd.Text = "コード検索"
        Me.rdbCd.UseVisualStyleBackColor = True
        '
        'pnlLik
        '
        Me.pnlLik.Controls.Add(Me.rdbPart)
        Me.pnlLik.Controls.Add(Me.rdbFront)
        Me.pnlLik.Location = New System.Drawing.Point(8, 106)
        Me.pnlLik.Name = "pnlLik"
        Me.pnlLik.Size = New System.Drawing.Size(231, 29)
        Me.pnlLik.TabIndex = 3
        '
        'rdbPart
        '
        Me.rdbPart.AutoSize = True
        Me.rdbPart.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbPart.Location = New System.Drawing.Point(128, 2)
        Me.rdbPart.Name = "rdbPart"
        Me.rdbPart.Size = New System.Drawing.Size(85, 19)
        Me.rdbPart.TabIndex = 0
        Me.rdbPart.TabStop = True
        Me.rdbPart.Text = "部分一致"
        Me.rdbPart.UseVisualStyleBackColor = True
        '
        'rdbFront
        '
        Me.rdbFront.AutoSize = True
        Me.rdbFront.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbFront.Location = New System.Drawing.Point(8, 3)
        Me.rdbFront.Name = "rdbFront"
        Me.rdbFront.Size = New System.Drawing.Size(85, 19)
        Me.rdbFront.TabIndex = 0
        Me.rdbFront.TabStop = True
        Me.rdbFront.Text = "前方一致"
        Me.rdbFront.UseVisualStyleBackColor = True
        '
        'NnsTxtSearch
        '
        Me.NnsTxtSearch.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NnsTxtSearch.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NnsTxtSearch.Location = New System.Drawing.Point(3, 87)
        Me.NnsTxtSearch.MaxLength = 20
        Me.NnsTxtSearch.Name = "NnsTxtSearch"
        Me.NnsTxtSearch.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.None
        Me.NnsTxtSearch.NnsDecimal = 0
        Me.NnsTxtSearch.NnsDefault = ""
        Me.NnsTxtSearch.NnsErrValue = False
        Me.NnsTxtSearch.NnsExitCheck = True
        Me.NnsTxtSearch.NnsFormat = ""
        Me.NnsTxtSearch.NnsMaxByte = 32767
        Me.NnsTxtSearch.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.NnsTxtSearch.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ALL_CHAR
        Me.NnsTxtSearch.NnsMsg = ""
        Me.NnsTxtSearch.NnsNextFocus = True
        Me.NnsTxtSearch.NnsOnlyChar = ""
        Me.NnsTxtSearch.NnsSelAll = True
        Me.NnsTxtSearch.Nnsﾏｲﾅｽ = False
        Me.NnsTxtSearch.Size = New System.Drawing.Size(289, 22)
        Me.NnsTxtSearch.TabIndex = 3
        '
        'pnlHead
        '
        Me.pnlHead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlHead.Controls.Add(Me.pnlCd_Kana)
        Me.pnlHead.Controls.Add(Me.NnsTxtSearch)
        Me.pnlHead.Controls.Add(Me.pnlLik)
        Me.pnlHead.Location = New System.Drawing.Point(4, 38)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(792, 138)
        Me.pnlHead.TabIndex = 94
        '
        'dgvBody
        '
        Me.dgvBody.AllowUserToAddRows = False
        Me.dgvBody.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBody.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvBody.ColumnHeadersHeight = 30
        Me.dgvBody.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBody.Location = New System.Drawing.Point(4, 176)
        Me.dgvBody.MultiSelect = False
        Me.dgvBody.Name = "dgvBody"
        Me.dgvBody.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBody.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvBody.RowHeadersWidth = 40
        Me.dgvBody.RowTemplate.Height = 21
        Me.dgvBody.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvBody.Size = New System.Drawing.Size(792, 424)
        Me.dgvBody.TabIndex = 7
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(4, 604)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(788, 92)
        Me.CntFP.TabIndex = 95
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblinPnl1_1)
        Me.Panel1.Controls.Add(Me.txtinPnl1_F)
        Me.Panel1.Controls.Add(Me.lblinPnl1_T)
        Me.Panel1.Controls.Add(Me.lblinPnl1_F)
        Me.Panel1.Controls.Add(Me.lblinPnl1_mark)
        Me.Panel1.Controls.Add(Me.txtinPnl1_T)
        Me.Panel1.Controls.Add(Me.cboinPnl1_F)
        Me.Panel1.Controls.Add(Me.cboinPnl1_T)
        Me.Panel1.Location = New System.Drawing.Point(13, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(758, 25)
        Me.Panel1.TabIndex = 97
        '
        'lblinPnl1_1
        '
        Me.lblinPnl1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblinPnl1_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblinPnl1_1.Location = New System.Drawing.Point(12, 2)
        Me.lblinPnl1_1.Name = "lblinPnl1_1"
        Me.lblinPnl1_1.Size = New System.Drawing.Size(92, 20)
        Me.lblinPnl1_1.TabIndex = 0
        Me.lblinPnl1_1.Text = "P1-1"
        Me.lblinPnl1_1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtinPnl1_F
        '
        Me.txtinPnl1_F.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtinPnl1_F.Location = New System.Drawing.Point(110, 2)
        Me.txtinPnl1_F.MaxLength = 13
        Me.txtinPnl1_F.Name = "txtinPnl1_F"
        Me.txtinPnl1_F.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.None
        Me.txtinPnl1_F.NnsDecimal = 0
        Me.txtinPnl1_F.NnsDefault = ""
        Me.txtinPnl1_F.NnsErrValue = False
        Me.txtinPnl1_F.NnsExitCheck = True
        Me.txtinPnl1_F.NnsFormat = ""
        Me.txtinPnl1_F.NnsMaxByte = 13
        Me.txtinPnl1_F.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtinPnl1_F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtinPnl1_F.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMBER_ONLY
        Me.txtinPnl1_F.NnsMsg = ""
        Me.txtinPnl1_F.NnsNextFocus = True
        Me.txtinPnl1_F.NnsOnlyChar = ""
        Me.txtinPnl1_F.NnsSelAll = True
        Me.txtinPnl1_F.Nnsﾏｲﾅｽ = False
        Me.txtinPnl1_F.Size = New System.Drawing.Size(112, 22)
        Me.txtinPnl1_F.TabIndex = 1
        Me.txtinPnl1_F.Text = "1234"
        Me.txtinPnl1_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblinPnl1_T
        '
        Me.lblinPnl1_T.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblinPnl1_T.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblinPnl1_T.Location = New System.Drawing.Point(588, 2)
        Me.lblinPnl1_T.Name = "lblinPnl1_T"
        Me.lblinPnl1_T.Size = New System.Drawing.Size(150, 20)
        Me.lblinPnl1_T.TabIndex = 11
        Me.lblinPnl1_T.Text = "P1-3"
        Me.lblinPnl1_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblinPnl1_F
        '
        Me.lblinPnl1_F.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblinPnl1_F.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblinPnl1_F.Location = New System.Drawing.Point(245, 3)
        Me.lblinPnl1_F.Name = "lblinPnl1_F"
        Me.lblinPnl1_F.Size = New System.Drawing.Size(150, 20)
        Me.lblinPnl1_F.TabIndex = 10
        Me.lblinPnl1_F.Text = "P1-2"
        Me.lblinPnl1_F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblinPnl1_mark
        '
        Me.lblinPnl1_mark.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblinPnl1_mark.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblinPnl1_mark.Location = New System.Drawing.Point(416, 2)
        Me.lblinPnl1_mark.Name = "lblinPnl1_mark"
        Me.lblinPnl1_mark.Size = New System.Drawing.Size(20, 20)
        Me.lblinPnl1_mark.TabIndex = 2
        Me.lblinPnl1_mark.Text = "～"
        Me.lblinPnl1_mark.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtinPnl1_T
        '
        Me.txtinPnl1_T.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtinPnl1_T.Location = New System.Drawing.Point(450, 2)
        Me.txtinPnl1_T.MaxLength = 13
        Me.txtinPnl1_T.Name = "txtinPnl1_T"
        Me.txtinPnl1_T.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.None
        Me.txtinPnl1_T.NnsDecimal = 0
        Me.txtinPnl1_T.NnsDefault = ""
        Me.txtinPnl1_T.NnsErrValue = False
        Me.txtinPnl1_T.NnsExitCheck = True
        Me.txtinPnl1_T.NnsFormat = ""
        Me.txtinPnl1_T.NnsMaxByte = 13
        Me.txtinPnl1_T.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtinPnl1_T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtinPnl1_T.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMBER_ONLY
        Me.txtinPnl1_T.NnsMsg = ""
        Me.txtinPnl1_T.NnsNextFocus = True
        Me.txtinPnl1_T.NnsOnlyChar = ""
        Me.txtinPnl1_T.NnsSelAll = True
        Me.txtinPnl1_T.Nnsﾏｲﾅｽ = False
        Me.txtinPnl1_T.Size = New System.Drawing.Size(112, 22)
        Me.txtinPnl1_T.TabIndex = 2
        Me.txtinPnl1_T.Text = "1234"
        Me.txtinPnl1_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboinPnl1_F
        '
        Me.cboinPnl1_F.FormattingEnabled = True
        Me.cboinPnl1_F.Location = New System.Drawing.Point(223, 3)
        Me.cboinPnl1_F.Name = "cboinPnl1_F"
        Me.cboinPnl1_F.Size = New System.Drawing.Size(20, 20)
        Me.cboinPnl1_F.TabIndex = 11
        Me.cboinPnl1_F.TabStop = False
        '
        'cboinPnl1_T
        '
        Me.cboinPnl1_T.FormattingEnabled = True
        Me.cboinPnl1_T.Location = New System.Drawing.Point(565, 3)
        Me.cboinPnl1_T.Name = "cboinPnl1_T"
        Me.cboinPnl1_T.Size = New System.Drawing.Size(20, 20)
        Me.cboinPnl1_T.TabIndex = 12
        Me.cboinPnl1_T.TabStop = False
        '
        'mFrmTANTO_OUT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 700)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.dgvBody)
        Me.Controls.Add(Me.pnlHead)
        Me.Controls.Add(Me.lblTITLE)
        Me.KeyPreview = True
        Me.Name = "mFrmTANTO_OUT"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.pnlCd_Kana.ResumeLayout(False)
        Me.pnlCd_Kana.PerformLayout()
        Me.pnlLik.ResumeLayout(False)
        Me.pnlLik.PerformLayout()
        Me.pnlHead.ResumeLayout(False)
        Me.pnlHead.PerformLayout()
        CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTITLE As System.Windows.Forms.Label
    Friend WithEvents pnlCd_Kana As System.Windows.Forms.Panel
    Friend WithEvents rdbNm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCd As System.Windows.Forms.RadioButton
    Friend WithEvents pnlLik As System.Windows.Forms.Panel
    Friend WithEvents rdbPart As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFront As System.Windows.Forms.RadioButton
    Friend WithEvents NnsTxtSearch As NnsTextBox.NnsTextBox
    Friend WithEvents pnlHead As System.Windows.Forms.Panel
    Friend WithEvents dgvBody As System.Windows.Forms.DataGridView
    Friend WithEvents CntFP As cntFkeyPanel86.cntFkeyPanel86
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblinPnl1_1 As System.Windows.Forms.Label
    Friend WithEvents txtinPnl1_F As NnsTextBox.NnsTextBox
    Friend WithEvents lblinPnl1_T As System.Windows.Forms.Label
    Friend WithEvents lblinPnl1_F As System.Windows.Forms.Label
    Friend WithEvents lblinPnl1_mark As System.Windows.Forms.Label
    Friend WithEvents txtinPnl1_T As NnsTextBox.NnsTextBox
    Friend WithEvents cboinPnl1_F As System.Windows.Forms.ComboBox
    Friend WithEvents cboinPnl1_T As System.Windows.Forms.ComboBox

End Class
