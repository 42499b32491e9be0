' Plain stand-in for the report engine and its viewer, a renderer that is not rebuilt here. It
' reads report files of its own plain text form ("orientation=", "subreport=" and "table=" lines),
' keeps the rows it is handed and lays them out as pages of text: the header sub-report's texts,
' then the column names and rows of each table, then each sub-report's rows.
Namespace CrystalDecisions.Shared

    Public Enum ExportFormatType
        NoFormat = 0
        WordForWindows = 3
        Excel = 4
        PortableDocFormat = 5
        ExcelRecord = 8
    End Enum

    Public Enum ExportDestinationType
        NoDestination = 0
        DiskFile = 1
    End Enum

    Public Enum PaperOrientation
        DefaultPaperOrientation = 0
        Portrait = 1
        Landscape = 2
    End Enum

    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class ExcelFormatOptions
    End Class

    Public Class PdfRtfWordFormatOptions
    End Class

    Public Class ReportPageRequestContext
    End Class

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Private Const Rows_Per_Page As Integer = 20

        Public Property Name As String = ""
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property Subreports As New Subreports
        Public ReadOnly Property ExportOptions As New CrystalDecisions.Shared.ExportOptions
        Public ReadOnly Property FormatEngine As New FormatEngine(Me)

        Public Sub New()
            Database.Tables.Add(New Table("Table"))
        End Sub

        Public Sub Load(ByVal Path As String)
            Dim Lines() As String = IO.File.ReadAllLines(Path)
            Name = IO.Path.GetFileName(Path)
            Database.Tables.Clear()
            For Each Line As String In Lines
                Dim Parts() As String = Line.Split(New Char() {"="c}, 2)
                If Parts.Length < 2 Then Continue For
                Select Case Parts(0).Trim
                    Case "orientation"
                        PrintOptions.PaperOrientation = [Enum].Parse(GetType(CrystalDecisions.Shared.PaperOrientation), Parts(1).Trim)
                    Case "table"
                        Database.Tables.Add(New Table(Parts(1).Trim))
                    Case "subreport"
                        Dim Sub_Report As New ReportDocument With {.Name = Parts(1).Trim}
                        Subreports.Add(Sub_Report)
                End Select
            Next
            If Database.Tables.Count = 0 Then Database.Tables.Add(New Table(IO.Path.GetFileNameWithoutExtension(Path)))
        End Sub

        ''' <summary>Lets go of the loaded report: its data tables and sub-reports.</summary>
        Public Sub Close()
            Database.Tables.Clear()
            Subreports.Clear()
        End Sub

        ''' <summary>Fills the first data table with a copy of the rows.</summary>
        Public Sub SetDataSource(ByVal Data_Source As Object)
            Database.Tables(0).SetDataSource(Data_Source)
        End Sub

        ''' <summary>The text of each page, laid out from the data handed in.</summary>
        Friend Function Pages() As List(Of String)
            Dim Head As New Text.StringBuilder
            Dim Body As New List(Of String)
            For Each Sub_Report As ReportDocument In Subreports
                If Sub_Report.Name.StartsWith("padrao_cab_") Then
                    For Each Row As Data.DataRow In Sub_Report.Database.Tables(0).Data.Rows
                        For Each Value As Object In Row.ItemArray
                            If Convert.ToString(Value).Length > 0 Then Head.AppendLine(Convert.ToString(Value))
                        Next
                    Next
                End If
            Next
            For Each Item As Table In Database.Tables
                Body.AddRange(Item.Lines)
            Next
            For Each Sub_Report As ReportDocument In Subreports
                If Not Sub_Report.Name.StartsWith("padrao_cab_") Then
                    For Each Item As Table In Sub_Report.Database.Tables
                        Body.AddRange(Item.Lines)
                    Next
                End If
            Next
            Dim Result As New List(Of String)
            For First As Integer = 0 To Math.Max(Body.Count - 1, 0) Step Rows_Per_Page
                Dim Page_Lines As IEnumerable(Of String) = Body.Skip(First).Take(Rows_Per_Page)
                Result.Add(Head.ToString & String.Join(Environment.NewLine, Page_Lines))
            Next
            ' FormatEngine, PrintReport and the viewer all work from these pages.
            Return Result
        End Function

        ''' <summary>Writes the rows (tab-separated for Excel) or the pages' text to the disk file.</summary>
        Public Sub Export()
            Dim File_Name As String = CType(ExportOptions.DestinationOptions, CrystalDecisions.Shared.DiskFileDestinationOptions).DiskFileName
            ' The real engine writes Word and the other formats too; this stub throws for every
            ' format but these three. Excel gets only the first table, as tab-separated text, not
            ' a spreadsheet file.
            Select Case ExportOptions.ExportFormatType
                Case CrystalDecisions.Shared.ExportFormatType.Excel, CrystalDecisions.Shared.ExportFormatType.ExcelRecord
                    IO.File.WriteAllLines(File_Name, Database.Tables(0).Lines)
                Case CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                    IO.File.WriteAllText(File_Name, String.Join(vbFormFeed, Pages()))
                Case Else
                    Throw New NotSupportedException("Formato de exportação não suportado.")
            End Select
        End Sub
    End Class

    Public Class PrintOptions
        Public Property PaperOrientation As CrystalDecisions.Shared.PaperOrientation = CrystalDecisions.Shared.PaperOrientation.Portrait
    End Class

    Public Class FormatEngine
        Private ReadOnly _Document As ReportDocument

        Friend Sub New(ByVal Document As ReportDocument)
            _Document = Document
        End Sub

        ''' <summary>
        ''' Context is ignored here; the count is of this stub's text pages of 20 rows each.
        ''' </summary>
        Public Function GetLastPageNumber(ByVal Context As CrystalDecisions.Shared.ReportPageRequestContext) As Integer
            Return _Document.Pages.Count
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Inherits List(Of Table)
    End Class

    Public Class Table
        Public ReadOnly Property Name As String
        Friend Property Data As New Global.System.Data.DataTable

        Friend Sub New(ByVal Table_Name As String)
            Name = Table_Name
        End Sub

        ''' <summary>Copies the rows of a recordset or a DataTable.</summary>
        Public Sub SetDataSource(ByVal Data_Source As Object)
            ' The real engine also takes a DataSet or a collection; here, anything that is neither
            ' a recordset nor a DataTable fails in the cast.
            If TypeOf Data_Source Is ADODB.Recordset Then
                Data = CType(Data_Source, ADODB.Recordset).Table.Copy
            Else
                Data = CType(Data_Source, Global.System.Data.DataTable).Copy
            End If
        End Sub

        ''' <summary>The column names, then one tab-separated line a row.</summary>
        Friend Function Lines() As List(Of String)
            Dim Result As New List(Of String)
            If Data.Columns.Count = 0 Then Return Result
            Result.Add(String.Join(vbTab, Data.Columns.Cast(Of Global.System.Data.DataColumn).Select(Function(C) C.ColumnName)))
            For Each Row As Global.System.Data.DataRow In Data.Rows
                Result.Add(String.Join(vbTab, Row.ItemArray.Select(Function(V) Convert.ToString(V))))
            Next
            Return Result
        End Function
    End Class

    Public Class Subreports
        Inherits List(Of ReportDocument)

        ''' <summary>A sub-report by its name; one the report does not hold throws.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As ReportDocument
            Get
                Dim Found As ReportDocument = Find(Function(R) R.Name = Name)
                If Found Is Nothing Then Throw New ArgumentException("Sub-relatório não encontrado: " & Name)
                Return Found
            End Get
        End Property
    End Class

End Namespace

Namespace CrystalDecisions.Windows.Forms

    ''' <summary>
    ''' Shows one page of the report's text at a time. Its first child is a panel whose first child
    ''' is a TabControl, as the viewer form expects.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly _Tabs As New System.Windows.Forms.TabControl With {.Dock = DockStyle.Fill}
        Private ReadOnly _Page As New System.Windows.Forms.Label With {.AutoSize = True, .Font = New Font(FontFamily.GenericMonospace, 10)}
        Private _Report_Source As Object
        Private _Pages As New List(Of String)
        Private _Current_Page As Integer = 1

        ''' <summary>
        ''' These properties only store their value; unlike in the real viewer, setting them changes
        ''' nothing on screen, and SelectionFormula filters no rows.
        ''' </summary>
        Public Property ActiveViewIndex As Integer
        Public Property DisplayGroupTree As Boolean
        Public Property DisplayToolbar As Boolean
        Public Property EnableDrillDown As Boolean
        Public Property SelectionFormula As String
        Public Property ShowCloseButton As Boolean
        Public Property ShowExportButton As Boolean
        Public Property ShowGotoPageButton As Boolean
        Public Property ShowGroupTreeButton As Boolean
        Public Property ShowPageNavigateButtons As Boolean
        Public Property ShowPrintButton As Boolean
        Public Property ShowRefreshButton As Boolean
        Public Property ShowTextSearchButton As Boolean
        Public Property ShowZoomButton As Boolean
        Public Property ViewTimeSelectionFormula As String

        Public Sub New()
            Dim Holder As New Panel With {.Dock = DockStyle.Fill}
            Dim Tab_Page As New TabPage("Relatório") With {.AutoScroll = True}
            Tab_Page.Controls.Add(_Page)
            _Tabs.TabPages.Add(Tab_Page)
            Holder.Controls.Add(_Tabs)
            Controls.Add(Holder)
        End Sub

        Public Property ReportSource As Object
            Get
                Return _Report_Source
            End Get
            Set(ByVal Value As Object)
                _Report_Source = Value
                ' The real viewer also accepts the path of a report file; here any value that is
                ' not a ReportDocument fails in the cast.
                _Pages = CType(Value, CrystalDecisions.CrystalReports.Engine.ReportDocument).Pages
                Show_Page(1)
            End Set
        End Property

        ''' <summary>1 fits the page's width, 2 the whole page; any other value is a percentage.</summary>
        Public Sub Zoom(ByVal Zoom_Level As Integer)
            Dim Percent As Single = Zoom_Level
            _Page.Font = New Font(_Page.Font.FontFamily, 10)
            Dim Natural As Size = _Page.GetPreferredSize(System.Drawing.Size.Empty)
            If Zoom_Level = 1 Then
                Percent = 100.0F * _Tabs.DisplayRectangle.Width / Math.Max(Natural.Width, 1)
            ElseIf Zoom_Level = 2 Then
                Percent = 100.0F * Math.Min(_Tabs.DisplayRectangle.Width / Math.Max(Natural.Width, 1), _Tabs.DisplayRectangle.Height / Math.Max(Natural.Height, 1))
            End If
            _Page.Font = New Font(_Page.Font.FontFamily, Math.Max(10.0F * Percent / 100.0F, 1.0F))
        End Sub

        Public Sub ShowFirstPage()
            Show_Page(1)
        End Sub

        Public Sub ShowPreviousPage()
            Show_Page(_Current_Page - 1)
        End Sub

        Public Sub ShowNextPage()
            Show_Page(_Current_Page + 1)
        End Sub

        Public Sub ShowLastPage()
            Show_Page(_Pages.Count)
        End Sub

        Public Function GetCurrentPageNumber() As Integer
            Return _Current_Page
        End Function

        ''' <summary>The printer stand-in: the pages' text goes to standard output.</summary>
        Public Sub PrintReport()
            For Each Page As String In _Pages
                Console.WriteLine(Page)
                Console.WriteLine(vbFormFeed)
            Next
        End Sub

        Private Sub Show_Page(ByVal Page_Number As Integer)
            _Current_Page = Math.Max(1, Math.Min(Page_Number, _Pages.Count))
            _Page.Text = If(_Pages.Count > 0, _Pages(_Current_Page - 1), "")
        End Sub
    End Class

End Namespace
