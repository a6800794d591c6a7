' Stand-in for the report viewer library around a report renderer (FastReportViewer), which no
' registry serves. It renders nothing. A report is a .frx file of the report folder; its category
' is the attribute Kategorie of the file's root element, e.g. <Report Kategorie="Mandant">.
Imports System.Xml

Namespace FastReportViewer

    Public Class ReportElement
        Public Property Name As String
        Public Property Kategorie As String
        Public Property Path As String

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
                Dim element As New ReportElement With {.Name = System.IO.Path.GetFileName(file), .Path = file,
                    .Kategorie = doc.DocumentElement.GetAttribute("Kategorie")}
                If Not reports.ContainsKey(element.Kategorie) Then reports(element.Kategorie) = New List(Of ReportElement)
                reports(element.Kategorie).Add(element)
            Next
            Return reports
        End Function

        Friend Shared Function folder(reportPath As String) As String
            If reportPath = "" Then Return System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reports")
            Return reportPath
        End Function
    End Class

End Namespace
