<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Relatorio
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
        Me.Tlp_Manager = New System.Windows.Forms.TableLayoutPanel()
        Me.Tsp_Tools_Bars = New System.Windows.Forms.ToolStrip()
        Me.Tsp_Tools_Bars_Tsl_Export = New System.Windows.Forms.ToolStripLabel()
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tsp_Tools_Bars_Tsb_Export_Pdf = New System.Windows.Forms.ToolStripButton()
        Me.Tsp_Tools_Bars_Tss_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Tsp_Tools_Bars_Tsb_Navigation_Fisrt = New System.Windows.Forms.ToolStripButton()
        Me.Tsp_Tools_Bars_Tsb_Navigation_Previous = New System.Windows.Forms.ToolStripButton()
        Me.Tsp_Tools_Bars_Tsb_Navigation_Next = New System.Windows.Forms.ToolStripButton()
        Me.Tsp_Tools_Bars_Tsb_Navigation_Last = New System.Windows.Forms.ToolStripButton()
        Me.Tsp_Tools_Bars_Tss_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Tsp_Tools_Bars_Tsl_Zoom = New System.Windows.Forms.ToolStripLabel()
        Me.Tsp_Tools_Bars_Tsc_Zoom = New System.Windows.Forms.ToolStripComboBox()
        Me.Tsp_Tools_Bars_Tss_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Tsp_Tools_Bars_Tsb_Print = New System.Windows.Forms.ToolStripButton()
        Me.Tsp_Tools_Bars_Tss_Separator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Tsp_Tools_Bars_Tsb_Close = New System.Windows.Forms.ToolStripButton()
        Me.Crv_Report = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.Sfd_PathFile = New System.Windows.Forms.SaveFileDialog()
        Me.Tlp_Manager.SuspendLayout()
        Me.Tsp_Tools_Bars.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tlp_Manager
        '
        Me.Tlp_Manager.ColumnCount = 1
        Me.Tlp_Manager.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Tlp_Manager.Controls.Add(Me.Tsp_Tools_Bars, 0, 0)
        Me.Tlp_Manager.Controls.Add(Me.Crv_Report, 0, 1)
        Me.Tlp_Manager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tlp_Manager.Location = New System.Drawing.Point(0, 0)
        Me.Tlp_Manager.Margin = New System.Windows.Forms.Padding(0)
        Me.Tlp_Manager.Name = "Tlp_Manager"
        Me.Tlp_Manager.RowCount = 1
        Me.Tlp_Manager.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.Tlp_Manager.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Tlp_Manager.Size = New System.Drawing.Size(884, 562)
        Me.Tlp_Manager.TabIndex = 0
        '
        'Tsp_Tools_Bars
        '
        Me.Tsp_Tools_Bars.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tsp_Tools_Bars.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.Tsp_Tools_Bars.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tsp_Tools_Bars_Tsl_Export, Me.Tsp_Tools_Bars_Tsddb_Export_Xls, Me.Tsp_Tools_Bars_Tsb_Export_Pdf, Me.Tsp_Tools_Bars_Tss_Separator1, Me.Tsp_Tools_Bars_Tsb_Navigation_Fisrt, Me.Tsp_Tools_Bars_Tsb_Navigation_Previous, Me.Tsp_Tools_Bars_Tsb_Navigation_Next, Me.Tsp_Tools_Bars_Tsb_Navigation_Last, Me.Tsp_Tools_Bars_Tss_Separator2, Me.Tsp_Tools_Bars_Tsl_Zoom, Me.Tsp_Tools_Bars_Tsc_Zoom, Me.Tsp_Tools_Bars_Tss_Separator3, Me.Tsp_Tools_Bars_Tsb_Print, Me.Tsp_Tools_Bars_Tss_Separator4, Me.Tsp_Tools_Bars_Tsb_Close})
        Me.Tsp_Tools_Bars.Location = New System.Drawing.Point(0, 0)
        Me.Tsp_Tools_Bars.Name = "Tsp_Tools_Bars"
        Me.Tsp_Tools_Bars.Size = New System.Drawing.Size(884, 54)
        Me.Tsp_Tools_Bars.TabIndex = 1
        Me.Tsp_Tools_Bars.Text = "Barra de Opções"
        '
        'Tsp_Tools_Bars_Tsl_Export
        '
        Me.Tsp_Tools_Bars_Tsl_Export.Name = "Tsp_Tools_Bars_Tsl_Export"
        Me.Tsp_Tools_Bars_Tsl_Export.Size = New System.Drawing.Size(69, 51)
        Me.Tsp_Tools_Bars_Tsl_Export.Text = "Exportação:"
        '
        'Tsp_Tools_Bars_Tsddb_Export_Xls
        '
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados})
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls.Image = My.Resources.Resources.Excel32x32
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls.Name = "Tsp_Tools_Bars_Tsddb_Export_Xls"
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls.Size = New System.Drawing.Size(92, 51)
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls.Text = "Planilha &Excel"
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados
        '
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados.Image = My.Resources.Resources.Excel16x16
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados.Name = "Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados"
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados.Size = New System.Drawing.Size(180, 22)
        Me.Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados.Text = "Somente dados"
        '
        'Tsp_Tools_Bars_Tsb_Export_Pdf
        '
        Me.Tsp_Tools_Bars_Tsb_Export_Pdf.Image = My.Resources.Resources.apdf_32x32
        Me.Tsp_Tools_Bars_Tsb_Export_Pdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Tools_Bars_Tsb_Export_Pdf.Name = "Tsp_Tools_Bars_Tsb_Export_Pdf"
        Me.Tsp_Tools_Bars_Tsb_Export_Pdf.Size = New System.Drawing.Size(67, 51)
        Me.Tsp_Tools_Bars_Tsb_Export_Pdf.Text = "Adobe &Pdf"
        Me.Tsp_Tools_Bars_Tsb_Export_Pdf.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tsp_Tools_Bars_Tss_Separator1
        '
        Me.Tsp_Tools_Bars_Tss_Separator1.Name = "Tsp_Tools_Bars_Tss_Separator1"
        Me.Tsp_Tools_Bars_Tss_Separator1.Size = New System.Drawing.Size(6, 54)
        '
        'Tsp_Tools_Bars_Tsb_Navigation_Fisrt
        '
        Me.Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Image = My.Resources.Resources.navigation_first32x32
        Me.Tsp_Tools_Bars_Tsb_Navigation_Fisrt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Name = "Tsp_Tools_Bars_Tsb_Navigation_Fisrt"
        Me.Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Size = New System.Drawing.Size(55, 51)
        Me.Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Text = "P&rimeira"
        Me.Tsp_Tools_Bars_Tsb_Navigation_Fisrt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tsp_Tools_Bars_Tsb_Navigation_Previous
        '
        Me.Tsp_Tools_Bars_Tsb_Navigation_Previous.Image = My.Resources.Resources.navigation_previous32x32
        Me.Tsp_Tools_Bars_Tsb_Navigation_Previous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Tools_Bars_Tsb_Navigation_Previous.Name = "Tsp_Tools_Bars_Tsb_Navigation_Previous"
        Me.Tsp_Tools_Bars_Tsb_Navigation_Previous.Size = New System.Drawing.Size(54, 51)
        Me.Tsp_Tools_Bars_Tsb_Navigation_Previous.Text = "A&nterior"
        Me.Tsp_Tools_Bars_Tsb_Navigation_Previous.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tsp_Tools_Bars_Tsb_Navigation_Next
        '
        Me.Tsp_Tools_Bars_Tsb_Navigation_Next.Image = My.Resources.Resources.navigation_next32x32
        Me.Tsp_Tools_Bars_Tsb_Navigation_Next.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Tools_Bars_Tsb_Navigation_Next.Name = "Tsp_Tools_Bars_Tsb_Navigation_Next"
        Me.Tsp_Tools_Bars_Tsb_Navigation_Next.Size = New System.Drawing.Size(55, 51)
        Me.Tsp_Tools_Bars_Tsb_Navigation_Next.Text = "Pró&xima"
        Me.Tsp_Tools_Bars_Tsb_Navigation_Next.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tsp_Tools_Bars_Tsb_Navigation_Last
        '
        Me.Tsp_Tools_Bars_Tsb_Navigation_Last.Image = My.Resources.Resources.navigation_last32x32
        Me.Tsp_Tools_Bars_Tsb_Navigation_Last.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Tools_Bars_Tsb_Navigation_Last.Name = "Tsp_Tools_Bars_Tsb_Navigation_Last"
        Me.Tsp_Tools_Bars_Tsb_Navigation_Last.Size = New System.Drawing.Size(46, 51)
        Me.Tsp_Tools_Bars_Tsb_Navigation_Last.Text = "Úl&tima"
        Me.Tsp_Tools_Bars_Tsb_Navigation_Last.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tsp_Tools_Bars_Tss_Separator2
        '
        Me.Tsp_Tools_Bars_Tss_Separator2.Name = "Tsp_Tools_Bars_Tss_Separator2"
        Me.Tsp_Tools_Bars_Tss_Separator2.Size = New System.Drawing.Size(6, 54)
        '
        'Tsp_Tools_Bars_Tsl_Zoom
        '
        Me.Tsp_Tools_Bars_Tsl_Zoom.Name = "Tsp_Tools_Bars_Tsl_Zoom"
        Me.Tsp_Tools_Bars_Tsl_Zoom.Size = New System.Drawing.Size(42, 51)
        Me.Tsp_Tools_Bars_Tsl_Zoom.Text = "Zoom:"
        '
        'Tsp_Tools_Bars_Tsc_Zoom
        '
        Me.Tsp_Tools_Bars_Tsc_Zoom.Items.AddRange(New Object() {"Largura da Página", "Página Inteira", "400%", "300%", "200%", "150%", "100%", "75%", "50%", "25%"})
        Me.Tsp_Tools_Bars_Tsc_Zoom.Name = "Tsp_Tools_Bars_Tsc_Zoom"
        Me.Tsp_Tools_Bars_Tsc_Zoom.Size = New System.Drawing.Size(121, 54)
        '
        'Tsp_Tools_Bars_Tss_Separator3
        '
        Me.Tsp_Tools_Bars_Tss_Separator3.Name = "Tsp_Tools_Bars_Tss_Separator3"
        Me.Tsp_Tools_Bars_Tss_Separator3.Size = New System.Drawing.Size(6, 54)
        '
        'Tsp_Tools_Bars_Tsb_Print
        '
        Me.Tsp_Tools_Bars_Tsb_Print.Image = My.Resources.Resources.printer32x32
        Me.Tsp_Tools_Bars_Tsb_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Tools_Bars_Tsb_Print.Name = "Tsp_Tools_Bars_Tsb_Print"
        Me.Tsp_Tools_Bars_Tsb_Print.Size = New System.Drawing.Size(57, 51)
        Me.Tsp_Tools_Bars_Tsb_Print.Text = "&Imprimir"
        Me.Tsp_Tools_Bars_Tsb_Print.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Tsp_Tools_Bars_Tss_Separator4
        '
        Me.Tsp_Tools_Bars_Tss_Separator4.Name = "Tsp_Tools_Bars_Tss_Separator4"
        Me.Tsp_Tools_Bars_Tss_Separator4.Size = New System.Drawing.Size(6, 54)
        '
        'Tsp_Tools_Bars_Tsb_Close
        '
        Me.Tsp_Tools_Bars_Tsb_Close.Image = My.Resources.Resources.home32x32
        Me.Tsp_Tools_Bars_Tsb_Close.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tsp_Tools_Bars_Tsb_Close.Name = "Tsp_Tools_Bars_Tsb_Close"
        Me.Tsp_Tools_Bars_Tsb_Close.Size = New System.Drawing.Size(46, 51)
        Me.Tsp_Tools_Bars_Tsb_Close.Text = "&Fechar"
        Me.Tsp_Tools_Bars_Tsb_Close.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Crv_Report
        '
        Me.Crv_Report.ActiveViewIndex = -1
        Me.Crv_Report.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Crv_Report.DisplayGroupTree = False
        Me.Crv_Report.DisplayToolbar = False
        Me.Crv_Report.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Crv_Report.EnableDrillDown = False
        Me.Crv_Report.Location = New System.Drawing.Point(0, 59)
        Me.Crv_Report.Margin = New System.Windows.Forms.Padding(0)
        Me.Crv_Report.Name = "crViewer"
        Me.Crv_Report.SelectionFormula = ""
        Me.Crv_Report.ShowCloseButton = False
        Me.Crv_Report.ShowExportButton = False
        Me.Crv_Report.ShowGotoPageButton = False
        Me.Crv_Report.ShowGroupTreeButton = False
        Me.Crv_Report.ShowPageNavigateButtons = False
        Me.Crv_Report.ShowPrintButton = False
        Me.Crv_Report.ShowRefreshButton = False
        Me.Crv_Report.ShowTextSearchButton = False
        Me.Crv_Report.ShowZoomButton = False
        Me.Crv_Report.Size = New System.Drawing.Size(884, 503)
        Me.Crv_Report.TabIndex = 1
        Me.Crv_Report.ViewTimeSelectionFormula = ""
        '
        'Frm_Relatorio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 562)
        Me.Controls.Add(Me.Tlp_Manager)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "Frm_Relatorio"
        Me.Text = "Visualizador de Relatórios"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Tlp_Manager.ResumeLayout(False)
        Me.Tlp_Manager.PerformLayout()
        Me.Tsp_Tools_Bars.ResumeLayout(False)
        Me.Tsp_Tools_Bars.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tlp_Manager As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Sfd_PathFile As System.Windows.Forms.SaveFileDialog
    Private WithEvents Crv_Report As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents Tsp_Tools_Bars As System.Windows.Forms.ToolStrip
    Friend WithEvents Tsp_Tools_Bars_Tsl_Export As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Tsp_Tools_Bars_Tsb_Export_Pdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsp_Tools_Bars_Tss_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Tsp_Tools_Bars_Tsb_Navigation_Fisrt As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsp_Tools_Bars_Tsb_Navigation_Previous As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsp_Tools_Bars_Tsb_Navigation_Next As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsp_Tools_Bars_Tsb_Navigation_Last As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsp_Tools_Bars_Tss_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Tsp_Tools_Bars_Tsl_Zoom As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Tsp_Tools_Bars_Tsc_Zoom As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Tsp_Tools_Bars_Tss_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Tsp_Tools_Bars_Tsb_Print As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsp_Tools_Bars_Tss_Separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Tsp_Tools_Bars_Tsb_Close As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tsp_Tools_Bars_Tsddb_Export_Xls As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados As System.Windows.Forms.ToolStripMenuItem

End Class
