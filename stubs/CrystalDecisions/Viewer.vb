' Stands in for the Crystal Reports runtime (report viewer): shows the report's text, that is its
' parameters and bound rows, in a read-only monospace text box.
Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private mReportSource As Object
        Private txtReporte As New TextBox

        Public Property ActiveViewIndex As Integer
        Public Property DisplayGroupTree As Boolean
        Public Property SelectionFormula As String
        Public Property ShowCloseButton As Boolean
        Public Property ShowGroupTreeButton As Boolean
        Public Property ShowRefreshButton As Boolean
        Public Property ViewTimeSelectionFormula As String

        Public Sub New()
            txtReporte.Multiline = True
            txtReporte.ReadOnly = True
            txtReporte.ScrollBars = ScrollBars.Both
            txtReporte.WordWrap = False
            txtReporte.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9)
            txtReporte.Dock = DockStyle.Fill
            Controls.Add(txtReporte)
        End Sub

        Public Property ReportSource As Object
            Get
                Return mReportSource
            End Get
            Set(ByVal value As Object)
                mReportSource = value
                If TypeOf value Is CrystalDecisions.CrystalReports.Engine.ReportDocument Then
                    txtReporte.Text = CType(value, CrystalDecisions.CrystalReports.Engine.ReportDocument).ToText()
                Else
                    txtReporte.Text = ""
                End If
            End Set
        End Property

        ' Plain text has a single size, so the zoom level changes nothing.
        Public Sub Zoom(ByVal zoomLevel As Integer)
        End Sub
    End Class

    Public Class PageView
        Inherits Control
    End Class

End Namespace
