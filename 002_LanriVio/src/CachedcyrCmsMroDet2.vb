' Supplies cached cyrCmsMroDet2 reports through the ICachedReport contract. CreateReport builds a
' new cyrCmsMroDet2 that shares this component's Site. The other members return fixed caching
' settings: cacheable, logon info not shared, and the library default timeout. Every setter
' discards its value, so reading a property back after assigning it still gives the hard-coded
' result.
Imports System.ComponentModel

''' <summary>
''' The toolbox icon is the report.bmp resource looked up in the assembly that holds ExportOptions.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(Global.CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedcyrCmsMroDet2
    Inherits Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable 
        Get
            Return True
        End Get
        Set 
            ' Do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo 
        Get
            Return False
        End Get
        Set 
            ' Do nothing
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut 
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set 
            ' Do nothing
        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As cyrCmsMroDet2 = New cyrCmsMroDet2 
        ' Copying Site gives the new report the same container as this component. Site is Nothing
        ' when the component is not sited.
        rpt.Site = Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        ' Returning Nothing supplies no customized key, whatever the request holds.
        Return Nothing
    End Function

End Class
