''' <summary>
''' The data set of the report on Rückstellung and Zuführung (getZufDS): one row per Mandant in
''' mandant, and its year rows in dt.
''' </summary>
Partial Friend Class dsZuf
    Inherits DataSet

    Friend ReadOnly Property mandant As DataTable = Tables.Add("mandant")
    Friend ReadOnly Property dt As DataTable = Tables.Add("dt")

    Public Sub New()
        DataSetName = "dsZuf"
        With mandant.Columns
            .Add("mid", GetType(Long))
            .Add("OE", GetType(String))
            .Add("mitglied", GetType(String))
            .Add("name", GetType(String))
            .Add("isPlanungsMandant", GetType(Boolean))
        End With
        With dt.Columns
            .Add("mid", GetType(Long))
            .Add("stichtag", GetType(Integer))
            .Add("jahr", GetType(Integer))
            For Each betrag In {"rueckstellung", "rueckstellungLa", "rueckstellungGes", "zufuehrung", "zufuehrungLa", "zufuehrungGes"}
                .Add(betrag, GetType(Double))
            Next
            .Add("h1998", GetType(Boolean))
            .Add("h2005G", GetType(Boolean))
        End With
    End Sub
End Class
