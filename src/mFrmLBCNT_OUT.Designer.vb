<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mFrmLBCNT_OUT
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTITLE = New System.Windows.Forms.Label
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.pnlCd_Kana = New System.Windows.Forms.Panel
        Me.rdbNm = New System.Windows.Forms.RadioButton
        Me.rdbCd = New System.Windows.Forms.RadioButton
        Me.pnlLik = New System.Windows.Forms.Panel
        Me.rdbPart = New System.Windows.Forms.RadioButton
        Me.rdbFront = New System.Windows.Forms.RadioButton
        Me.NnsTxtSearch = New NnsTextBox.NnsTextBox
        Me.pnlHead = New System.Windows.Forms.Panel
        Me.txtCond3_To = New NnsTextBox.NnsTextBox
        Me.txtCond3_From = New NnsTextBox.NnsTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblCond3 = New System.Windows.Forms.Label
        Me.txtCond2_To = New NnsTextBox.NnsTextBox
        Me.txtCond2_From = New NnsTextBox.NnsTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCond2 = New System.Windows.Forms.Label
        Me.txtCond1_To = New NnsTextBox.NnsTextBox
        Me.txtCond1_From = New NnsTextBox.NnsTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCond1 = New System.Windows.Forms.Label
        Me.dgvBody = New System.Windows.Forms.DataGridView
        Me.CntFP = New cntFkeyPanel86.cntFkeyPanel86
        Me.pnlCd_Kana.SuspendLayout()
        Me.pnlLik.SuspendLayout()
        Me.pnlHead.SuspendLayout()
        CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'cmdSearch
        '
        Me.cmdSearch.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSearch.Location = New System.Drawing.Point(688, 56)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(90, 36)
        Me.cmdSearch.TabIndex = 10
        Me.cmdSearch.Text = "F11 検索"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'pnlCd_Kana
        '
        Me.pnlCd_Kana.Controls.Add(Me.rdbNm)
        Me.pnlCd_Kana.Controls.Add(Me.rdbCd)
        Me.pnlCd_Kana.Location = New System.Drawing.Point(5, 16)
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
        Me.rdbCd.Location = New System.Drawing.Point(0, 4)
        Me.rdbCd.Name = "rdbCd"
        Me.rdbCd.Size = New System.Drawing.Size(92, 19)
        Me.rdbCd.TabIndex = 2
        Me.rdbCd.TabStop = True
        Me.rdbCd.Text = "コード検索"
        Me.rdbCd.UseVisualStyleBackColor = True
        '
        'pnlLik
        '
        Me.pnlLik.Controls.Add(Me.rdbPart)
        Me.pnlLik.Controls.Add(Me.rdbFront)
        Me.pnlLik.Location = New System.Drawing.Point(1, 60)
        Me.pnlLik.Name = "pnlLik"
        Me.pnlLik.Size = New System.Drawing.Size(231, 25)
        Me.pnlLik.TabIndex = 3
        '
        'rdbPart
        '
        Me.rdbPart.AutoSize = True
        Me.rdbPart.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdbPart.Location = New System.Drawing.Point(128, 4)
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
        Me.rdbFront.Location = New System.Drawing.Point(3, 3)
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
        Me.NnsTxtSearch.Location = New System.Drawing.Point(0, 40)
        Me.NnsTxtSearch.MaxLength = 20
        Me.NnsTxtSearch.Name = "NnsTxtSearch"
        Me.NnsTxtSearch.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NO_MODE
        Me.NnsTxtSearch.NnsDecimal = 0
        Me.NnsTxtSearch.NnsDefault = ""
        Me.NnsTxtSearch.NnsErrValue = False
        Me.NnsTxtSearch.NnsExitCheck = True
        Me.NnsTxtSearch.NnsFormat = ""
        Me.NnsTxtSearch.NnsMaxByte = 32767
        Me.NnsTxtSearch.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.NnsTxtSearch.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NnsTxtSearch.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ALL
        Me.NnsTxtSearch.NnsMsg = ""
        Me.NnsTxtSearch.NnsNextFocus = True
        Me.NnsTxtSearch.NnsOnlyChar = ""
        Me.NnsTxtSearch.NnsSelAll = True
        Me.NnsTxtSearch.Nnsﾏｲﾅｽ = False
        Me.NnsTxtSearch.Size = New System.Drawing.Size(289, 22)
        Me.NnsTxtSearch.TabIndex = 1
        '
        'pnlHead
        '
        Me.pnlHead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlHead.Controls.Add(Me.txtCond3_To)
        Me.pnlHead.Controls.Add(Me.txtCond3_From)
        Me.pnlHead.Controls.Add(Me.Label3)
        Me.pnlHead.Controls.Add(Me.lblCond3)
        Me.pnlHead.Controls.Add(Me.pnlCd_Kana)
        Me.pnlHead.Controls.Add(Me.txtCond2_To)
        Me.pnlHead.Controls.Add(Me.NnsTxtSearch)
        Me.pnlHead.Controls.Add(Me.cmdSearch)
        Me.pnlHead.Controls.Add(Me.txtCond2_From)
        Me.pnlHead.Controls.Add(Me.Label2)
        Me.pnlHead.Controls.Add(Me.pnlLik)
        Me.pnlHead.Controls.Add(Me.lblCond2)
        Me.pnlHead.Controls.Add(Me.txtCond1_To)
        Me.pnlHead.Controls.Add(Me.txtCond1_From)
        Me.pnlHead.Controls.Add(Me.Label1)
        Me.pnlHead.Controls.Add(Me.lblCond1)
        Me.pnlHead.Location = New System.Drawing.Point(4, 38)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(792, 102)
        Me.pnlHead.TabIndex = 94
        '
        'txtCond3_To
        '
        Me.txtCond3_To.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCond3_To.Location = New System.Drawing.Point(540, 72)
        Me.txtCond3_To.Name = "txtCond3_To"
        Me.txtCond3_To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NO_MODE
        Me.txtCond3_To.NnsDecimal = 0
        Me.txtCond3_To.NnsDefault = ""
        Me.txtCond3_To.NnsErrValue = False
        Me.txtCond3_To.NnsExitCheck = True
        Me.txtCond3_To.NnsFormat = ""
        Me.txtCond3_To.NnsMaxByte = 32767
        Me.txtCond3_To.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtCond3_To.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCond3_To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC_ONLY
        Me.txtCond3_To.NnsMsg = ""
        Me.txtCond3_To.NnsNextFocus = True
        Me.txtCond3_To.NnsOnlyChar = ""
        Me.txtCond3_To.NnsSelAll = True
        Me.txtCond3_To.Nnsﾏｲﾅｽ = False
        Me.txtCond3_To.Size = New System.Drawing.Size(112, 22)
        Me.txtCond3_To.TabIndex = 9
        Me.txtCond3_To.Text = "1234567890123"
        Me.txtCond3_To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCond3_From
        '
        Me.txtCond3_From.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCond3_From.Location = New System.Drawing.Point(404, 72)
        Me.txtCond3_From.Name = "txtCond3_From"
        Me.txtCond3_From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NO_MODE
        Me.txtCond3_From.NnsDecimal = 0
        Me.txtCond3_From.NnsDefault = ""
        Me.txtCond3_From.NnsErrValue = False
        Me.txtCond3_From.NnsExitCheck = True
        Me.txtCond3_From.NnsFormat = ""
        Me.txtCond3_From.NnsMaxByte = 32767
        Me.txtCond3_From.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtCond3_From.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCond3_From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC_ONLY
        Me.txtCond3_From.NnsMsg = ""
        Me.txtCond3_From.NnsNextFocus = True
        Me.txtCond3_From.NnsOnlyChar = ""
        Me.txtCond3_From.NnsSelAll = True
        Me.txtCond3_From.Nnsﾏｲﾅｽ = False
        Me.txtCond3_From.Size = New System.Drawing.Size(112, 22)
        Me.txtCond3_From.TabIndex = 8
        Me.txtCond3_From.Text = "1234567890123"
        Me.txtCond3_From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(520, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 20)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCond3
        '
        Me.lblCond3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCond3.Location = New System.Drawing.Point(308, 72)
        Me.lblCond3.Name = "lblCond3"
        Me.lblCond3.Size = New System.Drawing.Size(96, 20)
        Me.lblCond3.TabIndex = 8
        Me.lblCond3.Text = "Label1"
        Me.lblCond3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtCond2_To
        '
        Me.txtCond2_To.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCond2_To.Location = New System.Drawing.Point(540, 40)
        Me.txtCond2_To.Name = "txtCond2_To"
        Me.txtCond2_To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NO_MODE
        Me.txtCond2_To.NnsDecimal = 0
        Me.txtCond2_To.NnsDefault = ""
        Me.txtCond2_To.NnsErrValue = False
        Me.txtCond2_To.NnsExitCheck = True
        Me.txtCond2_To.NnsFormat = ""
        Me.txtCond2_To.NnsMaxByte = 32767
        Me.txtCond2_To.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtCond2_To.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCond2_To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC_ONLY
        Me.txtCond2_To.NnsMsg = ""
        Me.txtCond2_To.NnsNextFocus = True
        Me.txtCond2_To.NnsOnlyChar = ""
        Me.txtCond2_To.NnsSelAll = True
        Me.txtCond2_To.Nnsﾏｲﾅｽ = False
        Me.txtCond2_To.Size = New System.Drawing.Size(112, 22)
        Me.txtCond2_To.TabIndex = 7
        Me.txtCond2_To.Text = "1234567890123"
        Me.txtCond2_To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCond2_From
        '
        Me.txtCond2_From.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCond2_From.Location = New System.Drawing.Point(404, 40)
        Me.txtCond2_From.Name = "txtCond2_From"
        Me.txtCond2_From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NO_MODE
        Me.txtCond2_From.NnsDecimal = 0
        Me.txtCond2_From.NnsDefault = ""
        Me.txtCond2_From.NnsErrValue = False
        Me.txtCond2_From.NnsExitCheck = True
        Me.txtCond2_From.NnsFormat = ""
        Me.txtCond2_From.NnsMaxByte = 32767
        Me.txtCond2_From.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtCond2_From.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCond2_From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC_ONLY
        Me.txtCond2_From.NnsMsg = ""
        Me.txtCond2_From.NnsNextFocus = True
        Me.txtCond2_From.NnsOnlyChar = ""
        Me.txtCond2_From.NnsSelAll = True
        Me.txtCond2_From.Nnsﾏｲﾅｽ = False
        Me.txtCond2_From.Size = New System.Drawing.Size(112, 22)
        Me.txtCond2_From.TabIndex = 6
        Me.txtCond2_From.Text = "1234567890123"
        Me.txtCond2_From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(520, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCond2
        '
        Me.lblCond2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCond2.Location = New System.Drawing.Point(308, 40)
        Me.lblCond2.Name = "lblCond2"
        Me.lblCond2.Size = New System.Drawing.Size(96, 20)
        Me.lblCond2.TabIndex = 5
        Me.lblCond2.Text = "Label1"
        Me.lblCond2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'txtCond1_To
        '
        Me.txtCond1_To.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCond1_To.Location = New System.Drawing.Point(540, 12)
        Me.txtCond1_To.Name = "txtCond1_To"
        Me.txtCond1_To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NO_MODE
        Me.txtCond1_To.NnsDecimal = 0
        Me.txtCond1_To.NnsDefault = ""
        Me.txtCond1_To.NnsErrValue = False
        Me.txtCond1_To.NnsExitCheck = True
        Me.txtCond1_To.NnsFormat = ""
        Me.txtCond1_To.NnsMaxByte = 32767
        Me.txtCond1_To.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtCond1_To.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCond1_To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC_ONLY
        Me.txtCond1_To.NnsMsg = ""
        Me.txtCond1_To.NnsNextFocus = True
        Me.txtCond1_To.NnsOnlyChar = ""
        Me.txtCond1_To.NnsSelAll = True
        Me.txtCond1_To.Nnsﾏｲﾅｽ = False
        Me.txtCond1_To.Size = New System.Drawing.Size(112, 22)
        Me.txtCond1_To.TabIndex = 5
        Me.txtCond1_To.Text = "1234567890123"
        Me.txtCond1_To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCond1_From
        '
        Me.txtCond1_From.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCond1_From.Location = New System.Drawing.Point(404, 12)
        Me.txtCond1_From.Name = "txtCond1_From"
        Me.txtCond1_From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NO_MODE
        Me.txtCond1_From.NnsDecimal = 0
        Me.txtCond1_From.NnsDefault = ""
        Me.txtCond1_From.NnsErrValue = False
        Me.txtCond1_From.NnsExitCheck = True
        Me.txtCond1_From.NnsFormat = ""
        Me.txtCond1_From.NnsMaxByte = 32767
        Me.txtCond1_From.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtCond1_From.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCond1_From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC_ONLY
        Me.txtCond1_From.NnsMsg = ""
        Me.txtCond1_From.NnsNextFocus = True
        Me.txtCond1_From.NnsOnlyChar = ""
        Me.txtCond1_From.NnsSelAll = True
        Me.txtCond1_From.Nnsﾏｲﾅｽ = False
        Me.txtCond1_From.Size = New System.Drawing.Size(112, 22)
        Me.txtCond1_From.TabIndex = 4
        Me.txtCond1_From.Text = "1234567890123"
        Me.txtCond1_From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(520, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCond1
        '
        Me.lblCond1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCond1.Location = New System.Drawing.Point(312, 12)
        Me.lblCond1.Name = "lblCond1"
        Me.lblCond1.Size = New System.Drawing.Size(92, 20)
        Me.lblCond1.TabIndex = 0
        Me.lblCond1.Text = "Label1"
        Me.lblCond1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'dgvBody
        '
        Me.dgvBody.AllowUserToAddRows = False
        Me.dgvBody.AllowUserToDeleteRows = False
        Me.dgvBody.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBody.Location = New System.Drawing.Point(4, 144)
        Me.dgvBody.MultiSelect = False
        Me.dgvBody.Name = "dgvBody"
        Me.dgvBody.ReadOnly = True
        Me.dgvBody.RowTemplate.Height = 21
        Me.dgvBody.Size = New System.Drawing.Size(792, 456)
        Me.dgvBody.TabIndex = 7
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(4, 604)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(788, 92)
        Me.CntFP.TabIndex = 95
        '
        'mFrmLBCNT_OUT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 700)
        Me.ControlBox = False
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.dgvBody)
        Me.Controls.Add(Me.pnlHead)
        Me.Controls.Add(Me.lblTITLE)
        Me.Name = "mFrmLBCNT_OUT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ラベルコントロールマスター処理"
        Me.pnlCd_Kana.ResumeLayout(False)
        Me.pnlCd_Kana.PerformLayout()
        Me.pnlLik.ResumeLayout(False)
        Me.pnlLik.PerformLayout()
        Me.pnlHead.ResumeLayout(False)
        Me.pnlHead.PerformLayout()
        CType(Me.dgvBody, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTITLE As System.Windows.Forms.Label
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents pnlCd_Kana As System.Windows.Forms.Panel
    Friend WithEvents rdbNm As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCd As System.Windows.Forms.RadioButton
    Friend WithEvents pnlLik As System.Windows.Forms.Panel
    Friend WithEvents rdbPart As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFront As System.Windows.Forms.RadioButton
    Friend WithEvents NnsTxtSearch As NnsTextBox.NnsTextBox
    Friend WithEvents pnlHead As System.Windows.Forms.Panel
    Friend WithEvents dgvBody As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCond1 As System.Windows.Forms.Label
    Friend WithEvents txtCond2_To As NnsTextBox.NnsTextBox
    Friend WithEvents txtCond2_From As NnsTextBox.NnsTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCond2 As System.Windows.Forms.Label
    Friend WithEvents txtCond1_To As NnsTextBox.NnsTextBox
    Friend WithEvents txtCond1_From As NnsTextBox.NnsTextBox
    Friend WithEvents txtCond3_To As NnsTextBox.NnsTextBox
    Friend WithEvents txtCond3_From As NnsTextBox.NnsTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCond3 As System.Windows.Forms.Label
    Friend WithEvents CntFP As cntFkeyPanel86.cntFkeyPanel86
End Class
