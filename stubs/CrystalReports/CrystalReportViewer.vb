' Stand-in for the report viewer control of Crystal Reports (namespace
' CrystalDecisions.Windows.Forms): an empty control that keeps the report and the switches it is
' given and shows nothing.
Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Public Property ReportSource As Object
        Public Property ActiveViewIndex As Integer
        Public Property SelectionFormula As String = ""
        Public Property ViewTimeSelectionFormula As String = ""
        Public Property EnableDrillDown As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property ShowRefreshButton As Boolean = True
    End Class

End Namespace
