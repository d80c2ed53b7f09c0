<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frmﾊﾞｲﾔｰ別SKU分析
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        CntHP = New cntHaedPanel.cntHeadPanel
        CntFP = New cntFkeyPanel.cntFkeyPanel
        dgvMAIN = New System.Windows.Forms.DataGridView
        dgvTotal = New System.Windows.Forms.DataGridView
        TANTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        TNM = New System.Windows.Forms.DataGridViewTextBoxColumn
        KOSU = New System.Windows.Forms.DataGridViewTextBoxColumn
        URKEI = New System.Windows.Forms.DataGridViewTextBoxColumn
        SORI = New System.Windows.Forms.DataGridViewTextBoxColumn
        SYOUKAR = New System.Windows.Forms.DataGridViewTextBoxColumn
        OFFR = New System.Windows.Forms.DataGridViewTextBoxColumn
        ROSU = New System.Windows.Forms.DataGridViewTextBoxColumn
        ZAIKO = New System.Windows.Forms.DataGridViewTextBoxColumn
        ZAIKOA = New System.Windows.Forms.DataGridViewTextBoxColumn
        KAITEN = New System.Windows.Forms.DataGridViewTextBoxColumn
        DKINR = New System.Windows.Forms.DataGridViewTextBoxColumn
        SKOSU = New System.Windows.Forms.DataGridViewTextBoxColumn
        SIITRU = New System.Windows.Forms.DataGridViewTextBoxColumn
        Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgvMAIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1014, 101)
        Me.CntHP.TabIndex = 1
        Me.CntHP.TabStop = False
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 614)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1014, 99)
        Me.CntFP.TabIndex = 2
        Me.CntFP.TabStop = False
        '
        'dgvMAIN
        '
        Me.dgvMAIN.AllowUserToAddRows = False
        Me.dgvMAIN.AllowUserToDeleteRows = False
        Me.dgvMAIN.AllowUserToResizeColumns = False
        Me.dgvMAIN.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgvMAIN.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMAIN.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.CornflowerBlue
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Cyan
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMAIN.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvMAIN.ColumnHeadersHeight = 25
        Me.dgvMAIN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMAIN.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TANTO, Me.TNM, Me.KOSU, Me.URKEI, Me.SORI, Me.SYOUKAR, Me.OFFR, Me.ROSU, Me.ZAIKO, Me.ZAIKOA, Me.KAITEN, Me.DKINR, Me.SKOSU, Me.SIITRU, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column7, Me.Column5, Me.Column6, Me.Column9})
        Me.dgvMAIN.Location = New System.Drawing.Point(0, 148)
        Me.dgvMAIN.Name = "dgvMAIN"
        Me.dgvMAIN.ReadOnly = True
        Me.dgvMAIN.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvMAIN.RowHeadersVisible = False
        Me.dgvMAIN.RowHeadersWidth = 25
        Me.dgvMAIN.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMAIN.RowTemplate.Height = 21
        Me.dgvMAIN.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvMAIN.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMAIN.Size = New System.Drawing.Size(1012, 468)
        Me.dgvMAIN.TabIndex = 3
        '
        'dgvTotal
        '
        Me.dgvTotal.AllowUserToAddRows = False
        Me.dgvTotal.AllowUserToDeleteRows = False
        Me.dgvTotal.AllowUserToResizeColumns = False
        Me.dgvTotal.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        Me.dgvTotal.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvTotal.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.CornflowerBlue
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Cyan
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTotal.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvTotal.ColumnHeadersHeight = 25
        Me.dgvTotal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTotal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.Column8, Me.DataGridViewTextBoxColumn1})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTotal.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvTotal.Location = New System.Drawing.Point(0, 96)
        Me.dgvTotal.Name = "dgvTotal"
        Me.dgvTotal.ReadOnly = True
        Me.dgvTotal.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvTotal.RowHeadersVisible = False
        Me.dgvTotal.RowHeadersWidth = 25
        Me.dgvTotal.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvTotal.RowTemplate.Height = 21
        Me.dgvTotal.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvTotal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTotal.Size = New System.Drawing.Size(1012, 52)
        Me.dgvTotal.TabIndex = 4
        '
        'TANTO
        '
        Me.TANTO.DataPropertyName = "TANTO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.TANTO.DefaultCellStyle = DataGridViewCellStyle6
        Me.TANTO.HeaderText = "担当"
        Me.TANTO.Name = "TANTO"
        Me.TANTO.ReadOnly = True
        '
        'TNM
        '
        Me.TNM.DataPropertyName = "TNM"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.TNM.DefaultCellStyle = DataGridViewCellStyle7
        Me.TNM.HeaderText = "担当名称"
        Me.TNM.Name = "TNM"
        Me.TNM.ReadOnly = True
        Me.TNM.Width = 190
        '
        'KOSU
        '
        Me.KOSU.DataPropertyName = "U_KOSU"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,##0"
        Me.KOSU.DefaultCellStyle = DataGridViewCellStyle8
        Me.KOSU.HeaderText = "売数"
        Me.KOSU.Name = "KOSU"
        Me.KOSU.ReadOnly = True
        Me.KOSU.Width = 60
        '
        'URKEI
        '
        Me.URKEI.DataPropertyName = "U_URKEI"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,##0"
        Me.URKEI.DefaultCellStyle = DataGridViewCellStyle9
        Me.URKEI.HeaderText = "実売高"
        Me.URKEI.Name = "URKEI"
        Me.URKEI.ReadOnly = True
        Me.URKEI.Width = 70
        '
        'SORI
        '
        Me.SORI.DataPropertyName = "U_SORIR"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#0.0"
        Me.SORI.DefaultCellStyle = DataGridViewCellStyle10
        Me.SORI.HeaderText = "粗利率"
        Me.SORI.Name = "SORI"
        Me.SORI.ReadOnly = True
        Me.SORI.Width = 50
        '
        'SYOUKAR
        '
        Me.SYOUKAR.DataPropertyName = "SYOUKA"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "#0.0"
        Me.SYOUKAR.DefaultCellStyle = DataGridViewCellStyle11
        Me.SYOUKAR.HeaderText = "消化率"
        Me.SYOUKAR.Name = "SYOUKAR"
        Me.SYOUKAR.ReadOnly = True
        Me.SYOUKAR.Width = 50
        '
        'OFFR
        '
        Me.OFFR.DataPropertyName = "U_OFFR"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "#0.0"
        Me.OFFR.DefaultCellStyle = DataGridViewCellStyle12
        Me.OFFR.HeaderText = "オフ率"
        Me.OFFR.Name = "OFFR"
        Me.OFFR.ReadOnly = True
        Me.OFFR.Width = 50
        '
        'ROSU
        '
        Me.ROSU.DataPropertyName = "U_OFF"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "#,##0"
        Me.ROSU.DefaultCellStyle = DataGridViewCellStyle13
        Me.ROSU.HeaderText = "ロス高"
        Me.ROSU.Name = "ROSU"
        Me.ROSU.ReadOnly = True
        Me.ROSU.Width = 60
        '
        'ZAIKO
        '
        Me.ZAIKO.DataPropertyName = "Z_KOSU"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "#,##0"
        Me.ZAIKO.DefaultCellStyle = DataGridViewCellStyle14
        Me.ZAIKO.HeaderText = "在庫数"
        Me.ZAIKO.Name = "ZAIKO"
        Me.ZAIKO.ReadOnly = True
        Me.ZAIKO.Width = 60
        '
        'ZAIKOA
        '
        Me.ZAIKOA.DataPropertyName = "Z_DKEI"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "#,##0"
        Me.ZAIKOA.DefaultCellStyle = DataGridViewCellStyle15
        Me.ZAIKOA.HeaderText = "在庫高"
        Me.ZAIKOA.Name = "ZAIKOA"
        Me.ZAIKOA.ReadOnly = True
        Me.ZAIKOA.Width = 70
        '
        'KAITEN
        '
        Me.KAITEN.DataPropertyName = "KAITEN"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "#0.0"
        Me.KAITEN.DefaultCellStyle = DataGridViewCellStyle16
        Me.KAITEN.HeaderText = "在庫回"
        Me.KAITEN.Name = "KAITEN"
        Me.KAITEN.ReadOnly = True
        Me.KAITEN.Width = 50
        '
        'DKINR
        '
        Me.DKINR.DataPropertyName = "GEDAIR"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "#0.0"
        Me.DKINR.DefaultCellStyle = DataGridViewCellStyle17
        Me.DKINR.HeaderText = "下代率"
        Me.DKINR.Name = "DKINR"
        Me.DKINR.ReadOnly = True
        Me.DKINR.Width = 50
        '
        'SKOSU
        '
        Me.SKOSU.DataPropertyName = "S_KOSU"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "#,##0"
        Me.SKOSU.DefaultCellStyle = DataGridViewCellStyle18
        Me.SKOSU.HeaderText = "仕入数"
        Me.SKOSU.Name = "SKOSU"
        Me.SKOSU.ReadOnly = True
        Me.SKOSU.Width = 60
        '
        'SIITRU
        '
        Me.SIITRU.DataPropertyName = "S_UKEI"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "#,##0"
        Me.SIITRU.DefaultCellStyle = DataGridViewCellStyle19
        Me.SIITRU.HeaderText = "仕入高"
        Me.SIITRU.Name = "SIITRU"
        Me.SIITRU.ReadOnly = True
        Me.SIITRU.Width = 70
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "U_UKEI"
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Visible = False
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "U_DKEI"
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Visible = False
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "U_NEBIK"
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Visible = False
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "Z_DKEI"
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'Column7
        '
        Me.Column7.DataPropertyName = "U_SORI"
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Visible = False
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "Z_UKEI"
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Visible = False
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "S_DKEI"
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        '
        'Column9
        '
        Me.Column9.DataPropertyName = "GROUP"
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "TNM"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn2.HeaderText = ""
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 290
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "U_KOSU"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "#,##0"
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn3.HeaderText = "売数"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 60
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "U_URKEI"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "#,##0"
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewTextBoxColumn4.HeaderText = "実売高"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 70
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "U_SORIR"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "#0.0"
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn5.HeaderText = "粗利率"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 50
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "SYOUKA"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "#0.0"
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridViewTextBoxColumn6.HeaderText = "消化率"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 50
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "U_OFFR"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "#0.0"
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle25
        Me.DataGridViewTextBoxColumn7.HeaderText = "オフ率"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 50
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "U_OFF"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.Format = "#,##0"
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle26
        Me.DataGridViewTextBoxColumn8.HeaderText = "ロス高"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 60
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "Z_KOSU"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.Format = "#,##0"
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle27
        Me.DataGridViewTextBoxColumn9.HeaderText = "在庫数"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 60
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "Z_DKEI"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle28.Format = "#,##0"
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle28
        Me.DataGridViewTextBoxColumn10.HeaderText = "在庫高"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 70
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "KAITEN"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.Format = "#0.0"
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle29
        Me.DataGridViewTextBoxColumn11.HeaderText = "在庫回"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 50
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "GEDAIR"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "#0.0"
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle30
        Me.DataGridViewTextBoxColumn12.HeaderText = "下代率"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Width = 50
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "S_KOSU"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.Format = "#,##0"
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle31
        Me.DataGridViewTextBoxColumn13.HeaderText = "仕入数"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 60
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "S_UKEI"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.Format = "#,##0"
        Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn14.HeaderText = "仕入高"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Width = 70
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "U_UKEI"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Column1"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Visible = False
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "U_DKEI"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Visible = False
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "U_NEBIK"
        Me.DataGridViewTextBoxColumn17.HeaderText = "Column3"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Visible = False
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "Z_DKEI"
        Me.DataGridViewTextBoxColumn18.HeaderText = "Column4"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Visible = False
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "U_SORI"
        Me.DataGridViewTextBoxColumn19.HeaderText = "Column7"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Visible = False
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "Z_UKEI"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Visible = False
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "S_DKEI"
        Me.DataGridViewTextBoxColumn21.HeaderText = "Column6"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Visible = False
        '
        'Column8
        '
        Me.Column8.DataPropertyName = "GROUP"
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Visible = False
        Me.Column8.Width = 5
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "TANTO"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle33
        Me.DataGridViewTextBoxColumn1.HeaderText = "担当"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'Frmﾊﾞｲﾔｰ別SKU分析
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.dgvTotal)
        Me.Controls.Add(Me.dgvMAIN)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.CntHP)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frmﾊﾞｲﾔｰ別SKU分析"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SK5104 アイテム別ベスト品番一覧"
        CType(Me.dgvMAIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents dgvMAIN As System.Windows.Forms.DataGridView
    Friend WithEvents dgvTotal As System.Windows.Forms.DataGridView
    Friend WithEvents TANTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TNM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KOSU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents URKEI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SORI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SYOUKAR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OFFR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ROSU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZAIKO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZAIKOA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KAITEN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DKINR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SKOSU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SIITRU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn


End Class
