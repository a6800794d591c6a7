Imports System.Windows.Forms
Imports SyraVan

Public Class DatenbankTests
    <Fact>
    Public Sub Start_mitLetztenEinstellungen_oeffnetBestandUndWaehltListe()
        TestUmgebung.vorbereiten()
        Dim datei = beispielBestand()
        SyraVan.My.Settings.LetzteDatenbank = datei
        SyraVan.My.Settings.LetzterReport = "Reports/Hochrechnung.frx"
        Dim form As New frmBestand
        Try
            form.Show()
            Application.DoEvents()

            ' The path has to reach both the text box and GlobalVars.DATA_MDB, so the rest of the
            ' program works on the same file the user sees.
            Assert.Equal(datei, steuerelement(Of TextBox)(form, "txtDatenbank").Text)
            Assert.Equal("31.12.2024", steuerelement(Of TextBox)(form, "txtBerechnungsstichtag").Text)
            Assert.Equal(datei, GlobalVars.DATA_MDB)
            ' The setting carries the Reports/ folder, but the list entry is only the file name,
            ' so this passes only if the form matches the setting on its name part.
            Assert.Equal("Hochrechnung.frx", steuerelement(Of ComboBox)(form, "cmbReports").Text)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub openAccessDB_liestSysparUndSetztVerbindung()
        Dim datei = bestandOeffnen()

        ' The sample Bestand holds three Syspar rows, and openAccessDB loads all of them into
        ' dtSysPar.
        Assert.Equal(3, exportBaustein.dtSysPar.Rows.Count)
        Assert.Equal(datei, GlobalVars.hpr5Conn.db)
        Assert.Equal("150", Settings.getSysPar("Release"))
        ' A stored code returns its own value and ignores the default: the row's "5" wins over
        ' "9".
        Assert.Equal("5", Settings.getSysPar("AnzTeilwertZeilen", "9"))
        Assert.Equal("9", Settings.getSysPar("Unbekannt", "9"))
    End Sub

    <Fact>
    Public Sub setSysPar_schreibtNeueUndGeaenderteWerteUeberCommandBuilder()
        bestandOeffnen()

        ' The three calls cover one insert of a new code, one update of an existing code, and one
        ' value too long for the column.
        Settings.setSysPar("Neu", "  eins  ")
        Settings.setSysPar("Release", "160")
        Settings.setSysPar("Lang", New String("x"c, 60))

        ' The surrounding blanks are trimmed away, and the 60-character value comes back cut to
        ' 50.
        Assert.Equal("eins", Settings.getSysPar("Neu"))
        Assert.Equal("160", Settings.getSysPar("Release"))
        Assert.Equal(50, Settings.getSysPar("Lang").Length)
        ' setSysPar must leave the shared connection closed again, or a later open in the same run
        ' would meet an open connection.
        Assert.True(GlobalVars.hpr5Conn.isClosed)
    End Sub

    <Fact>
    Public Sub CallSQL_fehlendeTabelle_gibtOleDbExceptionZurueck()
        bestandOeffnen()

        ' With True, CallSQL hands back a result instead of throwing, and on failure that result
        ' is the exception object.
        Dim ergebnis = GlobalVars.hpr5Conn.CallSQL("SELECT * FROM Fehlt", True)

        ' The check compares the full name as a string because this exception comes from the
        ' stub's System.Data.OleDb namespace.
        Assert.Equal("System.Data.OleDb.OleDbException", ergebnis.GetType().FullName)
        Assert.Contains("Fehlt", DirectCast(ergebnis, Exception).Message)
        ' Without a result set, CallSQL returns the affected row count, here the single Release
        ' row.
        Assert.Equal(1, GlobalVars.hpr5Conn.CallSQL("UPDATE Syspar SET Wert='151' WHERE Code='Release'", False))
        Assert.Equal("151", GlobalVars.hpr5Conn.CallSQL("SELECT Wert FROM Syspar WHERE Code='Release'", True))
    End Sub

    <Fact>
    Public Sub GetParameter_mitTypcode_setztDenTypUndKeinenWert()
        ' The third argument is a type code, not a value, so the parameter ends up with NVarChar
        ' and a null Value.
        Dim parameter = DirectCast(providerFactory.GetParameter(providerFactory.AdoNetProvider.SQLClient, "@sequence", SqlDbType.NVarChar), SqlClient.SqlParameter)

        Assert.Equal(SqlDbType.NVarChar, parameter.SqlDbType)
        Assert.Null(parameter.Value)
    End Sub
End Class
