' Stand-in for the report viewer library around a report renderer (FastReportViewer), which no
' registry serves. It renders nothing. A report is a .frx file of the report folder; its category
' is the attribute Kategorie of the file's root element, e.g. <Report Kategorie="Mandant">.
Imports System.Xml

Namespace FastReportViewer

    Public Class ReportElement
        Public Property Name As String
        Public Property Kategorie As String

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class ReportVerwaltung
        ''' <summary>
        ''' The .frx files of reportPath (empty: the folder Reports beside the program), grouped
        ''' by category; Bestand, Mandant and Person are always there. filter is taken and not used.
        ''' </summary>
        Public Shared Function loadReports(reportPath As String, filter As String) As Dictionary(Of String, List(Of ReportElement))
            Dim reports As New Dictionary(Of String, List(Of ReportElement))
            For Each kategorie In {"Bestand", "Mandant", "Person"}
                reports(kategorie) = New List(Of ReportElement)
            Next
            For Each file In Directory.GetFiles(folder(reportPath), "*.frx")
                Dim doc As New XmlDocument
                doc.Load(file)
                Dim element As New ReportElement With {.Name = System.IO.Path.GetFileName(file),
                    .Kategorie = doc.DocumentElement.GetAttribute("Kategorie")}
                If Not reports.ContainsKey(element.Kategorie) Then reports(element.Kategorie) = New List(Of ReportElement)
                reports(element.Kategorie).Add(element)
            Next
            Return reports
        End Function

        ''' <summary>A relative path, and an empty one as "Reports", is taken beside the program.</summary>
        Private Shared Function folder(reportPath As String) As String
            Dim programm = System.IO.Path.GetDirectoryName(GetType(ReportVerwaltung).Assembly.Location)
            Return System.IO.Path.Combine(programm, If(reportPath = "", "Reports", reportPath))
        End Function
    End Class

End Namespace
