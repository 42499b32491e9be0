<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Rel_Saldo_Equipamento
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.pgb = New System.Windows.Forms.ToolStripProgressBar()
        Me.Tsp_Barra_Opcoes = New System.Windows.Forms.ToolStrip()
        Me.Tsp_Barra_Opcoes_Tsb_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.Tsp_Barra_Opcoes_Tsb_Fechar = New System.Windows.Forms.ToolStripButton()
        Me.Tsp_Barra_Opcoes_Tsb_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.Gbx_Pat_Det = New System.Windows.Forms.GroupBox()
        Me.lvSubordem = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvEq = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.kg_mt = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Gbx_Pat = New System.Windows.Forms.GroupBox()
        Me.Txt_Dt_Termino = New System.Windows.Forms.TextBox()
        Me.Txt_Dt_Inicio = New System.Windows.Forms.TextBox()
        Me.Lbl_Id_Pat = New System.Windows.Forms.Label()
        Me.Btn_Localiza_Pat = New System.Windows.Forms.Button()
        Me.Txt_Id_Pat = New System.Windows.Forms.TextBox()
        Me.Txt_Ds_Pat = New System.Windows.Forms.TextBox()
        Me.Lbl_Dt_Termino = New System.Windows.Forms.Label()
        Me.Lbl_Dt_Inicio = New System.Windows.Forms.Label()
        Me.StatusStrip1.SuspendLayout()
        Me.Tsp_Barra_Opcoes.SuspendLayout()
        Me.Gbx_Pat_Det.SuspendLayout()
        Me.Gbx_Pat.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgb})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 579)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1110, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pgb
        '
        Me.pgb.Name = "pgb"
        Me.pgb.Size = New System.Drawing.Size(100, 16)
        '
        'Tsp_Barra_Opcoes
        '
        Me.Tsp_Barra_Opcoes.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tsp_Barra_Opcoes.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.Tsp_Barra_Opcoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tsp_Barra_Opcoes_Tsb_Pesquisar, Me.Tsp_Barra_Opcoes_Tsb_Fechar, Me.Tsp_Barra_Opcoes_Tsb_Imprimir})
        Me.Tsp_Barra_Opcoes.Location = New System.Drawing.Point(0, 0)
        Me.Tsp_Barra_Opcoes.Name = "Tsp_Barra_Opcoes"
        Me.Tsp_Barra_Opcoes.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Tsp_Barra_Opcoes.Size = New System.Drawing.Size(1110, 54)
        Me.Tsp_Barra_Opcoes.TabIndex = 0
        Me.Tsp_Barra_Opcoes.Text = "ToolStrip1"
        '
        'Tsp_Barra_Opcoes_Tsb_Pesquisar
        '
        Me.Tsp_Barra_Opcoes_Tsb_Pesquisar.Image = My.Resources.Resources.search32x32
        Me.Tsp_Barra_Opcoes_Tsb_Pesquisar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Tsp_Barra_Opcoes_Tsb_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Barra_Opcoes_Tsb_Pesquisar.Name = "Tsp_Barra_Opcoes_Tsb_Pesquisar"
        Me.Tsp_Barra_Opcoes_Tsb_Pesquisar.Size = New System.Drawing.Size(56, 51)
        Me.Tsp_Barra_Opcoes_Tsb_Pesquisar.Text = "&Pequisar"
        Me.Tsp_Barra_Opcoes_Tsb_Pesquisar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tsp_Barra_Opcoes_Tsb_Fechar
        '
        Me.Tsp_Barra_Opcoes_Tsb_Fechar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Tsp_Barra_Opcoes_Tsb_Fechar.Image = My.Resources.Resources.home32x32
        Me.Tsp_Barra_Opcoes_Tsb_Fechar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Tsp_Barra_Opcoes_Tsb_Fechar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Barra_Opcoes_Tsb_Fechar.Name = "Tsp_Barra_Opcoes_Tsb_Fechar"
        Me.Tsp_Barra_Opcoes_Tsb_Fechar.Size = New System.Drawing.Size(46, 51)
        Me.Tsp_Barra_Opcoes_Tsb_Fechar.Text = "&Fechar"
        Me.Tsp_Barra_Opcoes_Tsb_Fechar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tsp_Barra_Opcoes_Tsb_Imprimir
        '
        Me.Tsp_Barra_Opcoes_Tsb_Imprimir.Image = My.Resources.Resources.printer32x32
        Me.Tsp_Barra_Opcoes_Tsb_Imprimir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Tsp_Barra_Opcoes_Tsb_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Barra_Opcoes_Tsb_Imprimir.Name = "Tsp_Barra_Opcoes_Tsb_Imprimir"
        Me.Tsp_Barra_Opcoes_Tsb_Imprimir.Size = New System.Drawing.Size(57, 51)
        Me.Tsp_Barra_Opcoes_Tsb_Imprimir.Text = "&Imprimir"
        Me.Tsp_Barra_Opcoes_Tsb_Imprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Tsp_Barra_Opcoes_Tsb_Imprimir.Visible = False
        '
        'Gbx_Pat_Det
        '
        Me.Gbx_Pat_Det.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Gbx_Pat_Det.Controls.Add(Me.lvSubordem)
        Me.Gbx_Pat_Det.Location = New System.Drawing.Point(12, 116)
        Me.Gbx_Pat_Det.Name = "Gbx_Pat_Det"
        Me.Gbx_Pat_Det.Size = New System.Drawing.Size(1086, 204)
        Me.Gbx_Pat_Det.TabIndex = 2
        Me.Gbx_Pat_Det.TabStop = False
        Me.Gbx_Pat_Det.Text = "Parâmetros"
        '
        'lvSubordem
        '
        Me.lvSubordem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvSubordem.CheckBoxes = True
        Me.lvSubordem.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader21, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader22, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader17})
        Me.lvSubordem.FullRowSelect = True
        Me.lvSubordem.HideSelection = False
        Me.lvSubordem.Location = New System.Drawing.Point(9, 20)
        Me.lvSubordem.MultiSelect = False
        Me.lvSubordem.Name = "lvSubordem"
        Me.lvSubordem.Size = New System.Drawing.Size(1071, 122)
        Me.lvSubordem.TabIndex = 18
        Me.lvSubordem.UseCompatibleStateImageBehavior = False
        Me.lvSubordem.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Código"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Cód.Pat."
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Cód.Ordem"
        Me.ColumnHeader10.Width = 70
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Tipo"
        Me.ColumnHeader11.Width = 40
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Ordem"
        Me.ColumnHeader21.Width = 50
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Sub-Ordem"
        Me.ColumnHeader12.Width = 100
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Cód.Orc"
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Dt.ACOC"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader14.Width = 85
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Beneficiado"
        Me.ColumnHeader15.Width = 400
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Motivo"
        Me.ColumnHeader16.Width = 200
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Descrição"
        Me.ColumnHeader22.Width = 200
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Região"
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Des.Região"
        Me.ColumnHeader20.Width = 120
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Id_Regiao"
        Me.ColumnHeader17.Width = 0
        '
        'lvEq
        '
        Me.lvEq.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvEq.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader8, Me.ColumnHeader4, Me.ColumnHeader3, Me.ColumnHeader5, Me.ColumnHeader6, Me.kg_mt, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader18})
        Me.lvEq.FullRowSelect = True
        Me.lvEq.HideSelection = False
        Me.lvEq.Location = New System.Drawing.Point(12, 264)
        Me.lvEq.MultiSelect = False
        Me.lvEq.Name = "lvEq"
        Me.lvEq.Size = New System.Drawing.Size(1086, 312)
        Me.lvEq.TabIndex = 3
        Me.lvEq.UseCompatibleStateImageBehavior = False
        Me.lvEq.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Código Almox"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Descrição"
        Me.ColumnHeader2.Width = 440
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Saldo Anterior"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Adição Falcon"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Adição Almox"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Desat Falcon"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Desat Almox"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        '
        'kg_mt
        '
        Me.kg_mt.Text = "Fator KG->MT"
        Me.kg_mt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.kg_mt.Width = 80
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "ODI"
        Me.ColumnHeader23.Width = 70
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "ODD"
        Me.ColumnHeader24.Width = 70
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Id"
        Me.ColumnHeader18.Width = 0
        '
        'Gbx_Pat
        '
        Me.Gbx_Pat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Gbx_Pat.Controls.Add(Me.Txt_Dt_Termino)
        Me.Gbx_Pat.Controls.Add(Me.Txt_Dt_Inicio)
        Me.Gbx_Pat.Controls.Add(Me.Lbl_Id_Pat)
        Me.Gbx_Pat.Controls.Add(Me.Btn_Localiza_Pat)
        Me.Gbx_Pat.Controls.Add(Me.Txt_Id_Pat)
        Me.Gbx_Pat.Controls.Add(Me.Txt_Ds_Pat)
        Me.Gbx_Pat.Controls.Add(Me.Lbl_Dt_Termino)
        Me.Gbx_Pat.Controls.Add(Me.Lbl_Dt_Inicio)
        Me.Gbx_Pat.Location = New System.Drawing.Point(12, 57)
        Me.Gbx_Pat.Name = "Gbx_Pat"
        Me.Gbx_Pat.Size = New System.Drawing.Size(1086, 53)
        Me.Gbx_Pat.TabIndex = 1
        Me.Gbx_Pat.TabStop = False
        Me.Gbx_Pat.Text = "Patrimônio"
        '
        'Txt_Dt_Termino
        '
        Me.Txt_Dt_Termino.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Txt_Dt_Termino.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_Dt_Termino.Location = New System.Drawing.Point(1008, 16)
        Me.Txt_Dt_Termino.MaxLength = 255
        Me.Txt_Dt_Termino.Name = "Txt_Dt_Termino"
        Me.Txt_Dt_Termino.ReadOnly = True
        Me.Txt_Dt_Termino.Size = New System.Drawing.Size(72, 23)
        Me.Txt_Dt_Termino.TabIndex = 8
        Me.Txt_Dt_Termino.TabStop = False
        Me.Txt_Dt_Termino.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_Dt_Inicio
        '
        Me.Txt_Dt_Inicio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Txt_Dt_Inicio.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_Dt_Inicio.Location = New System.Drawing.Point(911, 16)
        Me.Txt_Dt_Inicio.MaxLength = 255
        Me.Txt_Dt_Inicio.Name = "Txt_Dt_Inicio"
        Me.Txt_Dt_Inicio.ReadOnly = True
        Me.Txt_Dt_Inicio.Size = New System.Drawing.Size(72, 23)
        Me.Txt_Dt_Inicio.TabIndex = 6
        Me.Txt_Dt_Inicio.TabStop = False
        Me.Txt_Dt_Inicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lbl_Id_Pat
        '
        Me.Lbl_Id_Pat.AutoSize = True
        Me.Lbl_Id_Pat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Id_Pat.Location = New System.Drawing.Point(37, 20)
        Me.Lbl_Id_Pat.Name = "Lbl_Id_Pat"
        Me.Lbl_Id_Pat.Size = New System.Drawing.Size(49, 15)
        Me.Lbl_Id_Pat.TabIndex = 0
        Me.Lbl_Id_Pat.Text = "Código:"
        Me.Lbl_Id_Pat.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Btn_Localiza_Pat
        '
        Me.Btn_Localiza_Pat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Localiza_Pat.Image = My.Resources.Resources.search1
        Me.Btn_Localiza_Pat.Location = New System.Drawing.Point(231, 16)
        Me.Btn_Localiza_Pat.Name = "Btn_Localiza_Pat"
        Me.Btn_Localiza_Pat.Size = New System.Drawing.Size(23, 23)
        Me.Btn_Localiza_Pat.TabIndex = 2
        Me.Btn_Localiza_Pat.TabStop = False
        Me.Btn_Localiza_Pat.UseVisualStyleBackColor = True
        '
        'Txt_Id_Pat
        '
        Me.Txt_Id_Pat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_Id_Pat.Location = New System.Drawing.Point(95, 16)
        Me.Txt_Id_Pat.MaxLength = 20
        Me.Txt_Id_Pat.Name = "Txt_Id_Pat"
        Me.Txt_Id_Pat.Size = New System.Drawing.Size(130, 23)
        Me.Txt_Id_Pat.TabIndex = 1
        Me.Txt_Id_Pat.Text = "0"
        Me.Txt_Id_Pat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt_Ds_Pat
        '
        Me.Txt_Ds_Pat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Txt_Ds_Pat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_Ds_Pat.Location = New System.Drawing.Point(260, 16)
        Me.Txt_Ds_Pat.MaxLength = 255
        Me.Txt_Ds_Pat.Name = "Txt_Ds_Pat"
        Me.Txt_Ds_Pat.ReadOnly = True
        Me.Txt_Ds_Pat.Size = New System.Drawing.Size(624, 23)
        Me.Txt_Ds_Pat.TabIndex = 4
        Me.Txt_Ds_Pat.TabStop = False
        '
        'Lbl_Dt_Termino
        '
        Me.Lbl_Dt_Termino.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lbl_Dt_Termino.AutoSize = True
        Me.Lbl_Dt_Termino.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Dt_Termino.Location = New System.Drawing.Point(983, 20)
        Me.Lbl_Dt_Termino.Name = "Lbl_Dt_Termino"
        Me.Lbl_Dt_Termino.Size = New System.Drawing.Size(25, 15)
        Me.Lbl_Dt_Termino.TabIndex = 7
        Me.Lbl_Dt_Termino.Text = "Até"
        Me.Lbl_Dt_Termino.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_Dt_Inicio
        '
        Me.Lbl_Dt_Inicio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lbl_Dt_Inicio.AutoSize = True
        Me.Lbl_Dt_Inicio.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Dt_Inicio.Location = New System.Drawing.Point(890, 20)
        Me.Lbl_Dt_Inicio.Name = "Lbl_Dt_Inicio"
        Me.Lbl_Dt_Inicio.Size = New System.Drawing.Size(21, 15)
        Me.Lbl_Dt_Inicio.TabIndex = 5
        Me.Lbl_Dt_Inicio.Text = "De"
        Me.Lbl_Dt_Inicio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frm_Rel_Saldo_Equipamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1110, 601)
        Me.Controls.Add(Me.Gbx_Pat)
        Me.Controls.Add(Me.lvEq)
        Me.Controls.Add(Me.Gbx_Pat_Det)
        Me.Controls.Add(Me.Tsp_Barra_Opcoes)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "Frm_Rel_Saldo_Equipamento"
        Me.KeyPreview = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Relatório de Saldos de Equipamentos"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Tsp_Barra_Opcoes.ResumeLayout(False)
        Me.Tsp_Barra_Opcoes.PerformLayout()
        Me.Gbx_Pat_Det.ResumeLayout(False)
        Me.Gbx_Pat.ResumeLayout(False)
        Me.Gbx_Pat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pgb As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Tsp_Barra_Opcoes As System.Windows.Forms.ToolStrip
    Friend WithEvents Tsp_Barra_Opcoes_Tsb_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsp_Barra_Opcoes_Tsb_Fechar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsp_Barra_Opcoes_Tsb_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Gbx_Pat_Det As System.Windows.Forms.GroupBox
    Friend WithEvents lvEq As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Gbx_Pat As System.Windows.Forms.GroupBox
    Friend WithEvents Txt_Dt_Termino As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Dt_Inicio As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Id_Pat As System.Windows.Forms.Label
    Friend WithEvents Btn_Localiza_Pat As System.Windows.Forms.Button
    Friend WithEvents Txt_Id_Pat As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Ds_Pat As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Dt_Termino As System.Windows.Forms.Label
    Friend WithEvents Lbl_Dt_Inicio As System.Windows.Forms.Label
    Friend WithEvents kg_mt As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvSubordem As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
End Class
