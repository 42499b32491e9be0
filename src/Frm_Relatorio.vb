' Shows a Crystal Reports document in a viewer with a custom toolbar for paging, zoom, printing
' and export to Excel or PDF. The caller assigns CryRpt, and optionally Close_Form_Owner, before
' showing the form. Load binds the report, hides the viewer's own tab strip, counts the pages and
' sets the four navigation buttons. Each paging handler then re-enables or disables those buttons
' by comparing the current page with 1 or with Total_Pages, and the key handlers page by clicking
' the same buttons. Exporting calls Valid_Format to prepare the save dialog and then Export to
' write the file.
Imports Falcon_Sup

Public Class Frm_Relatorio

#Region " Gets & Sets "

    ''' <summary>
    ''' Load binds whatever this holds to the viewer, and Export writes its ExportOptions, so it
    ''' must be set before the form loads.
    ''' </summary>
    Dim _cryRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    ''' <summary>
    ''' Read when the form closes: True closes the owner as well, False only brings the owner to the
    ''' front.
    ''' </summary>
    Dim _Close_Form_Owner As Boolean = False
    ''' <summary>
    ''' Last page number, set in Load. The Next handler compares the current page with it to decide
    ''' when to stop.
    ''' </summary>
    Dim _Total_Pages As Integer = 0

    Public Property Close_Form_Owner() As Boolean
        Get
            Return _Close_Form_Owner
        End Get
        Set(ByVal Value As Boolean)
            _Close_Form_Owner = Value
        End Set
    End Property

    Public Property Total_Pages() As Integer
        Get
            Return _Total_Pages
        End Get
        Set(ByVal Value As Integer)
            _Total_Pages = Value
        End Set
    End Property

    Public Property CryRpt() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            Return _cryRpt
        End Get
        Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            _cryRpt = value
        End Set
    End Property

#End Region

#Region " Form "

    Private Sub Frm_Relatorio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form takes its owner's icon when it has one.
        If Owner IsNot Nothing Then Icon = Owner.Icon
        With Me
            .Crv_Report.ReportSource = CryRpt
            Hide_Crystal_Viewer_Tab()
            ' Index 0 corresponds to Zoom(1). If this changes the index it also raises
            ' SelectedIndexChanged, which applies the same zoom again.
            .Tsp_Tools_Bars_Tsc_Zoom.SelectedIndex = 0
            .Crv_Report.Zoom(1)
            ' GetLastPageNumber may have to format the report to count pages, and any failure
            ' leaves Total_Pages at 0. With 0 the Else branch runs, and Next can never match it,
            ' so Next and Last stay enabled.
            Try : .Total_Pages = CryRpt.FormatEngine.GetLastPageNumber(New CrystalDecisions.Shared.ReportPageRequestContext)
            Catch ex As Exception : .Total_Pages = 0 : End Try
            ' A one-page report gets all four buttons disabled. Otherwise the viewer starts on
            ' page 1, so only First and Previous are disabled.
            If .Total_Pages = 1 Then
                .Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Enabled = False
                .Tsp_Tools_Bars_Tsb_Navigation_Previous.Enabled = False
                .Tsp_Tools_Bars_Tsb_Navigation_Next.Enabled = False
                .Tsp_Tools_Bars_Tsb_Navigation_Last.Enabled = False
            Else
                .Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Enabled = False
                .Tsp_Tools_Bars_Tsb_Navigation_Previous.Enabled = False
            End If
        End With
    End Sub

    Private Sub Frm_Relatorio_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        With Me
            ' Without an owner neither the close nor the bring-to-front step applies, and the form
            ' only disposes itself.
            If Owner IsNot Nothing Then
                If .Close_Form_Owner Then Owner.Close()
                If Not .Close_Form_Owner Then Owner.BringToFront()
            End If
            .Dispose()
        End With
    End Sub

#End Region

#Region " Toolbars - NavigationBar "

    Private Sub Tsp_Tools_Bars_Tsb_Navigation_Fisrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Click
        With Me
            ' After a jump to page 1 the backward buttons are off and the forward ones on. This
            ' runs only while First is enabled, that is, when more than one page exists.
            .Crv_Report.ShowFirstPage()
            .Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Enabled = False
            .Tsp_Tools_Bars_Tsb_Navigation_Previous.Enabled = False
            .Tsp_Tools_Bars_Tsb_Navigation_Next.Enabled = True
            .Tsp_Tools_Bars_Tsb_Navigation_Last.Enabled = True
            ' Selecting the viewer puts keyboard focus back on it, so PageUp and PageDown go to
            ' its PreviewKeyDown handler and not the form's.
            .Crv_Report.Select()
        End With
    End Sub

    Private Sub Tsp_Tools_Bars_Tsb_Navigation_Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsb_Navigation_Previous.Click
        With Me
            .Crv_Report.ShowPreviousPage()
            ' Reads the viewer's actual page after the move instead of counting clicks. Moving
            ' back from page 2 lands on 1 and disables First and Previous.
            If .Crv_Report.GetCurrentPageNumber = 1 Then
                .Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Enabled = False
                .Tsp_Tools_Bars_Tsb_Navigation_Previous.Enabled = False
            Else
                .Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Enabled = True
                .Tsp_Tools_Bars_Tsb_Navigation_Previous.Enabled = True
            End If
            ' A page after the current one always exists after moving back, so the forward buttons
            ' are turned on.
            .Tsp_Tools_Bars_Tsb_Navigation_Next.Enabled = True
            .Tsp_Tools_Bars_Tsb_Navigation_Last.Enabled = True
            .Crv_Report.Select()
        End With
    End Sub

    Private Sub Tsp_Tools_Bars_Tsb_Navigation_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsb_Navigation_Next.Click
        With Me
            .Crv_Report.ShowNextPage()
            ' With Total_Pages 3, Next from page 2 shows page 3, which equals the total, so Next
            ' and Last are disabled. From page 1 it shows page 2 and they stay enabled.
            If .Crv_Report.GetCurrentPageNumber = .Total_Pages Then
                .Tsp_Tools_Bars_Tsb_Navigation_Next.Enabled = False
                .Tsp_Tools_Bars_Tsb_Navigation_Last.Enabled = False
            Else
                .Tsp_Tools_Bars_Tsb_Navigation_Next.Enabled = True
                .Tsp_Tools_Bars_Tsb_Navigation_Last.Enabled = True
            End If
            .Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Enabled = True
            .Tsp_Tools_Bars_Tsb_Navigation_Previous.Enabled = True
            .Crv_Report.Select()
        End With
    End Sub

    Private Sub Tsp_Tools_Bars_Tsb_Navigation_Last_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsb_Navigation_Last.Click
        With Me
            ' The last page has nothing after it, so only the backward buttons are enabled.
            .Crv_Report.ShowLastPage()
            .Tsp_Tools_Bars_Tsb_Navigation_Fisrt.Enabled = True
            .Tsp_Tools_Bars_Tsb_Navigation_Previous.Enabled = True
            .Tsp_Tools_Bars_Tsb_Navigation_Next.Enabled = False
            .Tsp_Tools_Bars_Tsb_Navigation_Last.Enabled = False
            .Crv_Report.Select()
        End With
    End Sub

    Private Sub Tsp_Tools_Bars_Tsc_Zoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsc_Zoom.SelectedIndexChanged
        With Me
            ' sender is typed Object, so SelectedIndex and SelectedItem are resolved by late
            ' binding. The first two entries pass the fixed values 1 and 2.
            Select Case sender.SelectedIndex
                Case 0 : .Crv_Report.Zoom(1)
                Case 1 : .Crv_Report.Zoom(2)
                ' Other entries are percentage text: "150%" becomes "150" and then Zoom(150). CInt
                ' throws if the text is not numeric once the "%" is removed.
                Case Else : .Crv_Report.Zoom(CInt(sender.SelectedItem.ToString.Replace("%", "")))
            End Select
            .Crv_Report.Select()
        End With
    End Sub

    Private Sub Tsp_Tools_Bars_Tsb_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsb_Print.Click
        With Me
            ' Printing is left to the viewer's own print call.
            .Crv_Report.PrintReport()
            .Crv_Report.Select()
        End With
    End Sub

    Private Sub Tsp_Tools_Bars_Tsb_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsb_Close.Click
        Me.Close()
    End Sub

#End Region

#Region " Toolbars - ExportBar "

    Private Sub Tsp_Tools_Bars_Tsddb_Export_Xls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsddb_Export_Xls.Click
        ' Valid_Format returns False for a supported format, so False here means go on and export.
        If Valid_Format(CrystalDecisions.Shared.ExportFormatType.Excel) = False Then Export(CrystalDecisions.Shared.ExportFormatType.Excel)
    End Sub

    Private Sub Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsddb_Export_Xls_Tsmi_Xls_Dados.Click
        ' ExcelRecord is exported through the same Excel dialog filter and ExcelFormatOptions as
        ' the Excel button.
        If Valid_Format(CrystalDecisions.Shared.ExportFormatType.ExcelRecord) = False Then Export(CrystalDecisions.Shared.ExportFormatType.ExcelRecord)
    End Sub

    Private Sub Tsp_Tools_Bars_Tsb_Export_Pdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tsp_Tools_Bars_Tsb_Export_Pdf.Click
        If Valid_Format(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat) = False Then Export(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat)
    End Sub

#End Region

#Region " Metodos "

    Private Sub Hide_Crystal_Viewer_Tab()
        ' Relies on the viewer's first child control having a TabControl as its own first child.
        ' The CType throws if that layout differs.
        With CType(Crv_Report.Controls(0).Controls(0), TabControl)
            ' Fixed size mode with a height of 1 shrinks the tab headers to a single pixel row,
            ' and button appearance removes the tab border, so only the page area shows.
            .ItemSize = New Size(0, 1)
            .SizeMode = TabSizeMode.Fixed
            .Appearance = TabAppearance.Buttons
        End With
    End Sub

    ''' <summary>
    ''' The result is inverted: True marks a rejected format after warning the user. For a supported
    ''' format it returns False after preparing Sfd_PathFile. For example, with form Text "Vendas"
    ''' the Excel case suggests "Vendas.xls" with an .xls filter.
    ''' </summary>
    Private Function Valid_Format(ByVal CdsEft_Format As CrystalDecisions.Shared.ExportFormatType) As Boolean
        Valid_Format = False
        Select Case CdsEft_Format
            Case CrystalDecisions.Shared.ExportFormatType.Excel, CrystalDecisions.Shared.ExportFormatType.ExcelRecord
                With Sfd_PathFile
                    .Filter = "Arquivos do Excel (*.xls)|*.xls"
                    .FileName = Text & ".xls"
                End With
            Case CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                With Sfd_PathFile
                    .Filter = "Arquivos PDF (*.pdf)|*.pdf"
                    .FileName = Text & ".pdf"
                End With
            Case Else
                MessageBox.Show("Formato de exportação não suportado!", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Valid_Format = True
        End Select
    End Function

    ''' <summary>
    ''' Uses the filter and file name that Valid_Format set on Sfd_PathFile, so it must be called
    ''' after that function.
    ''' </summary>
    Private Sub Export(ByVal CdsEft_Format As CrystalDecisions.Shared.ExportFormatType)
        Dim Frm_Wait As New Frm_Aguarde
        Dim Cdsddo_DestinationOpts As New CrystalDecisions.Shared.DiskFileDestinationOptions
        Dim Cdseo_FormatOpts As New CrystalDecisions.Shared.ExcelFormatOptions
        Dim Cdsprw_FormatOpts As New CrystalDecisions.Shared.PdfRtfWordFormatOptions
        ' Any dialog result other than Cancel counts as a chosen path.
        If Sfd_PathFile.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            ' The wait form is owned by this form, and both the success path and the error path
            ' close it before showing a message.
            Frm_Wait.Show(Me)
            Try
                With Cdsddo_DestinationOpts
                    .DiskFileName = Sfd_PathFile.FileName
                End With
                With CryRpt.ExportOptions
                    .ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                    .ExportFormatType = CdsEft_Format
                    .DestinationOptions = Cdsddo_DestinationOpts
                    ' Both Excel variants get default ExcelFormatOptions. Every other format,
                    ' which Valid_Format narrows to PDF, gets default PdfRtfWordFormatOptions.
                    Select Case CdsEft_Format
                        Case CrystalDecisions.Shared.ExportFormatType.Excel, CrystalDecisions.Shared.ExportFormatType.ExcelRecord
                            .FormatOptions = Cdseo_FormatOpts
                        Case Else
                            .FormatOptions = Cdsprw_FormatOpts
                    End Select
                End With
                ' Export writes to the chosen disk file using the options set just above, and any
                ' exception it raises goes to the catch block.
                CryRpt.Export()
                If Frm_Wait.Visible Then Frm_Wait.Close()
                MessageBox.Show("Exportação concluída.", Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                If Frm_Wait.Visible Then Frm_Wait.Close()
                MessageBox.Show("Erro: " & ex.Message.ToString, Clas_Main.Default_MessageBox_System, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Crv_Report.Select()
        End If
        Frm_Wait = Nothing
    End Sub

#End Region

#Region " KeyDown "

    ''' <summary>
    ''' KeyPreview is set in the designer, so the form sees keys before its controls. Ctrl with
    ''' PageUp or PageDown is ignored here, and so is a key that the viewer itself has focus for:
    ''' its PreviewKeyDown pages then. PerformClick does nothing on a disabled button, so paging
    ''' stops at either end.
    ''' </summary>
    Private Sub Frm_Relatorio_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        With Me
            If Not e.Control AndAlso Not .Crv_Report.Focused Then
                If e.KeyCode = Keys.PageUp Then
                    ' Going through PerformClick reuses the Previous and Next handlers, so the
                    ' button states update exactly as they do for a mouse click.
                    .Tsp_Tools_Bars_Tsb_Navigation_Previous.PerformClick()
                ElseIf e.KeyCode = Keys.PageDown Then
                    .Tsp_Tools_Bars_Tsb_Navigation_Next.PerformClick()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Pages only while the viewer itself has focus, which the form handler leaves to it. Unlike
    ''' the form handler, this one does not check Ctrl.
    ''' </summary>
    Private Sub Crv_Report_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Crv_Report.PreviewKeyDown
        With Me
            If e.KeyCode = Keys.PageUp Then
                .Tsp_Tools_Bars_Tsb_Navigation_Previous.PerformClick()
            ElseIf e.KeyCode = Keys.PageDown Then
                .Tsp_Tools_Bars_Tsb_Navigation_Next.PerformClick()
            End If
        End With
    End Sub

#End Region

End Class
