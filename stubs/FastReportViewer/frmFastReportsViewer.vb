' Stand-in for the report viewer form of the report viewer library (see ReportVerwaltung.vb):
' it keeps what it is given and writes, instead of a rendered report, a plain text file naming
' the report, its filters and parameters and the rows of each data set handed to it, each
' row as column=value for its non-null values.
Imports System.Text

Namespace FastReportViewer

    Public Class HPRVersion
        Public ReadOnly Programm As String, Version As String, DbVersion As String

        Public Sub New(programm As String, version As String, dbVersion As String)
            Me.Programm = programm
            Me.Version = version
            Me.DbVersion = dbVersion
        End Sub
    End Class

    Public Class frmFastReportsViewer
        Public Enum CustomType
            BST
        End Enum

        Public ReadOnly ConnStr As String, ReportFolder As String
        Public Bestand, Mandant, Person As Long
        Public Kategorie As String = ""
        Public Report As ReportElement
        Public ReadOnly Params As New List(Of KeyValuePair(Of String, Object))
        Public ReadOnly DataSets As New List(Of DataSet)
        Private ReadOnly settings As New List(Of String)

        Public Sub New(version As HPRVersion, connStr As String, provider As Integer, db As String, pw As String, userid As String, source As String, reportFolder As String)
            Me.ConnStr = connStr
            Me.ReportFolder = reportFolder
        End Sub

        Public Sub setBestand(id As Long)
            Bestand = id
        End Sub

        Public Sub setMandant(id As Long)
            Mandant = id
        End Sub

        Public Sub setPerson(id As Long)
            Person = id
        End Sub

        Public Sub setKategorie(kategorie As String)
            Me.Kategorie = kategorie
        End Sub

        Public Sub setRelevanteBerichteAnzeigen(value As Boolean)
            settings.Add("RelevanteBerichteAnzeigen=" & value)
        End Sub

        Public Sub setLblMandant(value As String)
            settings.Add("LblMandant=" & value)
        End Sub

        Public Sub setNachPNRSortieren(value As Boolean)
            settings.Add("NachPNRSortieren=" & value)
        End Sub

        Public Sub setCustom(type As CustomType, value As String)
            settings.Add("Custom=" & type.ToString() & value)
        End Sub

        Public Sub addParam(name As String, value As Object)
            Params.Add(New KeyValuePair(Of String, Object)(name, value))
        End Sub

        Public Sub addDataSet(ds As DataSet)
            DataSets.Add(ds)
        End Sub

        Public Sub initLoad()
        End Sub

        ''' <summary>Picks the report of the report folder by its file name.</summary>
        Public Sub changeListBox(name As String)
            Report = Nothing
            For Each list In ReportVerwaltung.loadReports(ReportFolder, "").Values
                Report = If(Report, list.Find(Function(r) r.Name = name))
            Next
            If Report Is Nothing Then Throw New ArgumentException("Bericht '" & name & "' nicht gefunden")
        End Sub

        Public Sub exportReport(path As String)
            Dim text As New StringBuilder
            text.AppendLine("Bericht: " & Report.Name & " (" & Report.Kategorie & ")")
            text.AppendLine("Kategorie: " & Kategorie & "; Bestand=" & Bestand & "; Mandant=" & Mandant & "; Person=" & Person)
            For Each setting In settings
                text.AppendLine(setting)
            Next
            For Each param In Params
                text.AppendLine("Parameter " & param.Key & "=" & Convert.ToString(param.Value))
            Next
            For Each ds In DataSets
                For Each table As DataTable In ds.Tables
                    text.AppendLine("Tabelle " & table.TableName)
                    For Each row As DataRow In table.Rows
                        Dim werte As New List(Of String)
                        For Each column As DataColumn In table.Columns
                            If Not row.IsNull(column) Then werte.Add(column.ColumnName & "=" & Convert.ToString(row(column)))
                        Next
                        text.AppendLine(String.Join("; ", werte))
                    Next
                Next
            Next
            File.WriteAllText(path, text.ToString())
        End Sub
    End Class

End Namespace
