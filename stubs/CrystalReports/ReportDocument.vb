' Stand-in for the Crystal Reports engine (namespace CrystalDecisions.CrystalReports.Engine), a
' report renderer that no registry serves. It reads nothing from a report file and renders
' nothing: a report keeps its file name, the data and settings the program hands it, and
' ExportToDisk writes a plain text file naming the report file and its parameter values.
' PrintToPrinter prints nothing.
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class FieldDefinition
        Public Property FormulaName As String = ""
    End Class

    Public Class SortField
        Public Property Field As FieldDefinition
    End Class

    Public Class Table
        Public Property Name As String = ""
        Public Property LogOnInfo As New TableLogOnInfo
        Private source As Object
        Public ReadOnly Property Fields As New Dictionary(Of String, FieldDefinition)(StringComparer.OrdinalIgnoreCase)

        Public Sub ApplyLogOnInfo(logOnInfo As TableLogOnInfo)
            Me.LogOnInfo = logOnInfo
        End Sub

        Public Sub SetDataSource(dataSource As Object)
            source = dataSource
        End Sub
    End Class

    Public Class Tables
        Inherits List(Of Table)

        Default Public Overloads ReadOnly Property Item(name As String) As Table
            Get
                Dim found = Find(Function(t) String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then Throw New ArgumentException("Tabelle '" & name & "' nicht gefunden")
                Return found
            End Get
        End Property
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class DataDefinition
        Public Property RecordSelectionFormula As String = ""
        Public ReadOnly Property SortFields As New List(Of SortField)
    End Class

    Public Class SummaryInfo
        Public Property ReportTitle As String
        Public Property ReportSubject As String
        Public Property KeywordsInReport As String
    End Class

    Public Class ReportDocument
        Public Property FileName As String = ""
        Private source As Object
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property SummaryInfo As New SummaryInfo
        Public ReadOnly Property Subreports As New List(Of ReportDocument)
        Public ReadOnly Property ParameterFields As New ParameterFields
        ''' <summary>The report's own connection; its ServerName stays empty (no data set named).</summary>
        Public ReadOnly Property DataSourceConnections As New List(Of ConnectionInfo) From {New ConnectionInfo}

        Public Sub Load(fileName As String)
            Me.FileName = fileName
        End Sub

        Public Sub SetDataSource(dataSource As Object)
            source = dataSource
        End Sub

        Public Sub ExportToDisk(format As ExportFormatType, path As String)
            Using writer As New StreamWriter(path)
                writer.WriteLine("Bericht: " & FileName & " (" & format.ToString() & ")")
                For Each field In ParameterFields
                    writer.WriteLine("Parameter " & field.ParameterFieldName & "=" & String.Join(", ", field.CurrentValues))
                Next
            End Using
        End Sub

        Public Sub PrintToPrinter(copies As Integer, collated As Boolean, startPage As Integer, endPage As Integer)
        End Sub

        Public Sub Close()
        End Sub

        Public Sub Dispose()
        End Sub
    End Class

End Namespace
