Imports SyraVan

Public Class HochrechnungTests
    Private Shared Function betrag(ds As DataSet, jahr As Integer, mandant As Integer, spalte As String) As Single
        Return CSng(ds.Tables("Hochrechnung").Select("jahr=" & jahr & " AND mid=" & mandant).Single()(spalte))
    End Function

    <Fact>
    Public Sub getHochrechnungMDS_ordnetTeilwerteNachGruppeUndRentenbeginnZu()
        bestandOeffnen()

        Dim ds = TORLALIN.getHochrechnungMDS(-1, True)

        ' RUFaktor 2 raises every amount by 2 %. Person 1 (Aktive(r)) retires on 1.1.2026:
        ' before it her twg counts as aktive, after it her bwg as rentner.
        Assert.Equal(51000.0F, betrag(ds, 2025, 1, "aktive"))
        Assert.Equal(153000.0F, betrag(ds, 2026, 1, "rentner"))
        Assert.Equal(20400.0F, betrag(ds, 2025, 1, "unverfallbar"))
        Assert.Equal(91800.0F, betrag(ds, 2025, 2, "rentner"))
        Assert.Equal(40800.0F, betrag(ds, 2025, 2, "witwen"))
        ' An Aktive(r) with twg 0 counts with bwg.
        Assert.Equal(12240.0F, betrag(ds, 2025, 3, "aktive"))
        Assert.Equal(11220.0F, betrag(ds, 2026, 3, "aktive"))
        ' Only Stichtag < date < Stichtag + 21 years: 31.12.2024 and 31.12.2046 are left out.
        Assert.Equal({2025, 2026}, ds.Tables("Hochrechnung").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("jahr"))).Distinct().OrderBy(Function(j) j))
        Assert.Equal(3, ds.Tables("Mandant").Rows.Count)

        ' Eight-digit amounts keep their cents in the sums.
        GlobalVars.hpr5Conn.CallSQL("UPDATE PersTW SET bwg=12345678.91 WHERE persid=3 AND alteramst=75", False)
        Dim rentner = TORLALIN.getHochrechnungMDS(-1, True).Tables("Hochrechnung").Select("jahr=2025 AND mid=2").Single()("rentner")
        Assert.Equal(12592592.4882, CDbl(rentner), 4)
    End Sub

    <Fact>
    Public Sub getFilename_ersetztUmlauteNurWennEingestellt()
        TestUmgebung.vorbereiten()
        SyraVan.My.Settings.AufteilenMandant = True
        SyraVan.My.Settings.Umlaute = "True"
        Assert.Equal("Suederstadt_ReportsGroeszen_2024", expoAss.getFilename("Süderstadt", "Reports/Größen.frx", "2024"))

        SyraVan.My.Settings.Umlaute = "False"
        Assert.Equal("Süderstadt_ReportsGrößen_2024", expoAss.getFilename("Süderstadt", "Reports/Größen.frx", "2024"))

        SyraVan.My.Settings.AufteilenMandant = False
        Assert.Equal("ReportsGrößen_2024", expoAss.getFilename("Süderstadt", "Reports/Größen.frx|Liste", "2024"))
    End Sub
End Class
