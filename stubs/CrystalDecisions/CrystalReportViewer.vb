' Stand-in for the Crystal Reports viewer (CrystalDecisions.Windows.Forms): no renderer, it shows the
' loaded report's name and the rows of the data the report was given.
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Enum ToolPanelViewType
        None
        GroupTree
        ParameterPanel
    End Enum

    Public Class CrystalReportViewer
        Inherits UserControl

        Public ReadOnly lblReport As New Label With {.Dock = DockStyle.Top, .Height = 24}
        Public ReadOnly gridRows As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Private reportValue As Object

        Public Sub New()
            Controls.Add(gridRows)
            Controls.Add(lblReport)
        End Sub

        Public Property ActiveViewIndex As Integer
        Public Property ToolPanelView As ToolPanelViewType
        Public Property ShowRefreshButton As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True

        Public Shadows Property BorderStyle As System.Windows.Forms.BorderStyle
            Get
                Return MyBase.BorderStyle
            End Get
            Set(ByVal value As System.Windows.Forms.BorderStyle)
                MyBase.BorderStyle = value
            End Set
        End Property

        Public Property ReportSource As Object
            Get
                Return reportValue
            End Get
            Set(ByVal value As Object)
                ' Unlike the Crystal viewer, which renders the report, this stub shows only the
                ' report's file name and the first table of the data set given to SetDataSource.
                reportValue = value
                Dim report = TryCast(value, ReportDocument)
                lblReport.Text = If(report Is Nothing, "", IO.Path.GetFileName(report.FileName.Replace("\", "/")))
                gridRows.DataSource = If(report Is Nothing OrElse report.Data Is Nothing OrElse report.Data.Tables.Count = 0, Nothing, report.Data.Tables(0))
            End Set
        End Property
    End Class
End Namespace
