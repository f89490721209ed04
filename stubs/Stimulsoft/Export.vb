' Stand-in for Stimulsoft Reports.Net export settings (Stimulsoft.Report.Export), which no package
' registry serves. StiReport.ExportDocument writes plain text, so the settings carry nothing.
Namespace Stimulsoft.Report.Export

    Public Class StiPdfExportSettings
    End Class

    Public Class StiExcelExportSettings
    End Class

End Namespace
