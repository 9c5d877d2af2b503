<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C10_001
    Inherits FRM_COM01_001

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
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_C10_001))
        Me.btnAllCheck = New System.Windows.Forms.Button()
        Me.btnAllClear = New System.Windows.Forms.Button()
        Me.radBunruiHtu = New System.Windows.Forms.RadioButton()
        Me.radBunruiSir = New System.Windows.Forms.RadioButton()
        Me.radBunruiSha = New System.Windows.Forms.RadioButton()
        Me.radBunruiJyu = New System.Windows.Forms.RadioButton()
        Me.radBunruiUri = New System.Windows.Forms.RadioButton()
        Me.radBunruiNyk = New System.Windows.Forms.RadioButton()
        Me.radBunruiNsk = New System.Windows.Forms.RadioButton()
        Me.pnlBunrui = New System.Windows.Forms.Panel()
        Me.radBunruiPrd = New System.Windows.Forms.RadioButton()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.pnlSentaku = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.radBunruiMit = New System.Windows.Forms.RadioButton()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlBunrui.SuspendLayout()
        Me.pnlSentaku.SuspendLayout()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 8
        Me.btnF5.Text = "更新"
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 9
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 15
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 10
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 14
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 11
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 13
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 12
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "伝票機能設定"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnlBunrui)
        Me.pnl1.Controls.Add(Me.pnlSentaku)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'btnAllCheck
        '
        Me.btnAllCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllCheck.ForeColor = System.Drawing.Color.White
        Me.btnAllCheck.Location = New System.Drawing.Point(518, 4)
        Me.btnAllCheck.Name = "btnAllCheck"
        Me.btnAllCheck.Size = New System.Drawing.Size(100, 30)
        Me.btnAllCheck.TabIndex = 16
        Me.btnAllCheck.Text = "全て選択(&A)"
        Me.btnAllCheck.UseVisualStyleBackColor = False
        '
        'btnAllClear
        '
        Me.btnAllClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllClear.ForeColor = System.Drawing.Color.White
        Me.btnAllClear.Location = New System.Drawing.Point(624, 4)
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(100, 30)
        Me.btnAllClear.TabIndex = 17
        Me.btnAllClear.Text = "全て解除(&C)"
        Me.btnAllClear.UseVisualStyleBackColor = False
        '
        'radBunruiHtu
        '
        Me.radBunruiHtu.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiHtu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiHtu.ForeColor = System.Drawing.Color.White
        Me.radBunruiHtu.Location = New System.Drawing.Point(6, 47)
        Me.radBunruiHtu.Name = "radBunruiHtu"
        Me.radBunruiHtu.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiHtu.TabIndex = 0
        Me.radBunruiHtu.TabStop = True
        Me.radBunruiHtu.Tag = "0"
        Me.radBunruiHtu.Text = "発注"
        Me.radBunruiHtu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiHtu.UseVisualStyleBackColor = False
        '
        'radBunruiSir
        '
        Me.radBunruiSir.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiSir.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiSir.ForeColor = System.Drawing.Color.White
        Me.radBunruiSir.Location = New System.Drawing.Point(6, 86)
        Me.radBunruiSir.Name = "radBunruiSir"
        Me.radBunruiSir.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiSir.TabIndex = 1
        Me.radBunruiSir.TabStop = True
        Me.radBunruiSir.Text = "仕入"
        Me.radBunruiSir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiSir.UseVisualStyleBackColor = False
        '
        'radBunruiSha
        '
        Me.radBunruiSha.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiSha.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiSha.ForeColor = System.Drawing.Color.White
        Me.radBunruiSha.Location = New System.Drawing.Point(6, 125)
        Me.radBunruiSha.Name = "radBunruiSha"
        Me.radBunruiSha.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiSha.TabIndex = 2
        Me.radBunruiSha.TabStop = True
        Me.radBunruiSha.Text = "支払"
        Me.radBunruiSha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiSha.UseVisualStyleBackColor = False
        '
        'radBunruiJyu
        '
        Me.radBunruiJyu.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiJyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiJyu.ForeColor = System.Drawing.Color.White
        Me.radBunruiJyu.Location = New System.Drawing.Point(6, 201)
        Me.radBunruiJyu.Name = "radBunruiJyu"
        Me.radBunruiJyu.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiJyu.TabIndex = 4
        Me.radBunruiJyu.TabStop = True
        Me.radBunruiJyu.Text = "受注"
        Me.radBunruiJyu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiJyu.UseVisualStyleBackColor = False
        '
        'radBunruiUri
        '
        Me.radBunruiUri.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiUri.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiUri.ForeColor = System.Drawing.Color.White
        Me.radBunruiUri.Location = New System.Drawing.Point(6, 240)
        Me.radBunruiUri.Name = "radBunruiUri"
        Me.radBunruiUri.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiUri.TabIndex = 5
        Me.radBunruiUri.TabStop = True
        Me.radBunruiUri.Text = "売上"
        Me.radBunruiUri.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiUri.UseVisualStyleBackColor = False
        '
        'radBunruiNyk
        '
        Me.radBunruiNyk.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiNyk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiNyk.ForeColor = System.Drawing.Color.White
        Me.radBunruiNyk.Location = New System.Drawing.Point(6, 279)
        Me.radBunruiNyk.Name = "radBunruiNyk"
        Me.radBunruiNyk.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiNyk.TabIndex = 6
        Me.radBunruiNyk.TabStop = True
        Me.radBunruiNyk.Text = "入金"
        Me.radBunruiNyk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiNyk.UseVisualStyleBackColor = False
        '
        'radBunruiNsk
        '
        Me.radBunruiNsk.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiNsk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiNsk.ForeColor = System.Drawing.Color.White
        Me.radBunruiNsk.Location = New System.Drawing.Point(6, 318)
        Me.radBunruiNsk.Name = "radBunruiNsk"
        Me.radBunruiNsk.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiNsk.TabIndex = 7
        Me.radBunruiNsk.TabStop = True
        Me.radBunruiNsk.Text = "入出庫"
        Me.radBunruiNsk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiNsk.UseVisualStyleBackColor = False
        '
        'pnlBunrui
        '
        Me.pnlBunrui.Controls.Add(Me.radBunruiHtu)
        Me.pnlBunrui.Controls.Add(Me.radBunruiSir)
        Me.pnlBunrui.Controls.Add(Me.radBunruiSha)
        Me.pnlBunrui.Controls.Add(Me.radBunruiMit)
        Me.pnlBunrui.Controls.Add(Me.radBunruiPrd)
        Me.pnlBunrui.Controls.Add(Me.radBunruiNsk)
        Me.pnlBunrui.Controls.Add(Me.radBunruiJyu)
        Me.pnlBunrui.Controls.Add(Me.radBunruiNyk)
        Me.pnlBunrui.Controls.Add(Me.radBunruiUri)
        Me.pnlBunrui.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBunrui.Location = New System.Drawing.Point(0, 41)
        Me.pnlBunrui.Name = "pnlBunrui"
        Me.pnlBunrui.Size = New System.Drawing.Size(164, 445)
        Me.pnlBunrui.TabIndex = 0
        '
        'radBunruiPrd
        '
        Me.radBunruiPrd.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiPrd.ForeColor = System.Drawing.Color.White
        Me.radBunruiPrd.Location = New System.Drawing.Point(6, 356)
        Me.radBunruiPrd.Name = "radBunruiPrd"
        Me.radBunruiPrd.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiPrd.TabIndex = 8
        Me.radBunruiPrd.TabStop = True
        Me.radBunruiPrd.Text = "生産"
        Me.radBunruiPrd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiPrd.UseVisualStyleBackColor = False
        '
        'bgWorkerHyoji
        '
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlSentaku
        '
        Me.pnlSentaku.Controls.Add(Me.Label2)
        Me.pnlSentaku.Controls.Add(Me.Label1)
        Me.pnlSentaku.Controls.Add(Me.btnAllCheck)
        Me.pnlSentaku.Controls.Add(Me.btnAllClear)
        Me.pnlSentaku.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSentaku.Location = New System.Drawing.Point(0, 0)
        Me.pnlSentaku.Name = "pnlSentaku"
        Me.pnlSentaku.Size = New System.Drawing.Size(788, 41)
        Me.pnlSentaku.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(161, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(287, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "使用する機能のチェックをONにしてください"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(161, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(259, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "(チェックが緑の項目は変更できません)"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(164, 41)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(624, 445)
        Me.spdMain.TabIndex = 1
        Me.spdMain.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 9
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 0).CellType = CheckBoxCellType1
        CType(Me.spdMain_Sheet1.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.spdMain_Sheet1.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "設定値"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "項目名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "ソート前の配列インデックス"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "変更可否"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "表示可否"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "備考１（表示順）"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "備考２　グループ親子区分"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "備考２　グループ番号"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "備考３　スキップ"
        CType(Me.spdMain_Sheet1.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spdMain_Sheet1.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 58.0!
        Me.spdMain_Sheet1.Columns.Get(0).Label = "設定値"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 26.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "項目名"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 324.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        CType(Me.spdMain_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spdMain_Sheet1.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spdMain_Sheet1.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'bgWorkerKousin
        '
        '
        'radBunruiMit
        '
        Me.radBunruiMit.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunruiMit.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunruiMit.ForeColor = System.Drawing.Color.White
        Me.radBunruiMit.Location = New System.Drawing.Point(6, 163)
        Me.radBunruiMit.Name = "radBunruiMit"
        Me.radBunruiMit.Size = New System.Drawing.Size(138, 32)
        Me.radBunruiMit.TabIndex = 3
        Me.radBunruiMit.TabStop = True
        Me.radBunruiMit.Text = "見積"
        Me.radBunruiMit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunruiMit.UseVisualStyleBackColor = False
        '
        'FRM_C10_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_C10_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlBunrui.ResumeLayout(False)
        Me.pnlSentaku.ResumeLayout(False)
        Me.pnlSentaku.PerformLayout()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.Protect = True
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAllClear As Button
    Friend WithEvents btnAllCheck As Button
    Friend WithEvents radBunruiNsk As RadioButton
    Friend WithEvents radBunruiNyk As RadioButton
    Friend WithEvents radBunruiUri As RadioButton
    Friend WithEvents radBunruiJyu As RadioButton
    Friend WithEvents radBunruiSha As RadioButton
    Friend WithEvents radBunruiSir As RadioButton
    Friend WithEvents radBunruiHtu As RadioButton
    Friend WithEvents pnlBunrui As Panel
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlSentaku As Panel
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents radBunruiPrd As RadioButton
    Friend WithEvents radBunruiMit As RadioButton
End Class
