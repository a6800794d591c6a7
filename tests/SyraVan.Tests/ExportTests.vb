Imports System.Windows.Forms
Imports SyraVan

Public Class ExportTests
    ''' <summary>
    ''' Fills the form as a user does and presses Start, behind the licence check (as hideLizenz
    ''' leaves the form after a valid licence), by the button or the menu Export > Start; returns
    ''' the output folder once the export ended.
    ''' </summary>
    Private Function exportieren(aufteilen As Boolean, xls As Boolean, Optional ueberMenue As Boolean = False) As String
        TestUmgebung.vorbereiten()
        SyraVan.My.Settings.LetzteDatenbank = beispielBestand()
        ' Each run gets its own new folder, so files from an earlier run cannot satisfy the
        ' file-list assertions.
        Dim ausgabe = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim form As New frmBestand
        Try
            hinterDerLizenzZeigen(form)
            Dim start = steuerelement(Of Button)(form, "cmdStart")
            ' With no stored licence the form leaves Start disabled, and hiding the licence panel
            ' does not change that, so the test enables it as a valid licence would.
            start.Enabled = True
            steuerelement(Of TextBox)(form, "txtExpoPfad").Text = ausgabe
            steuerelement(Of ComboBox)(form, "cmbReports").SelectedIndex = 0
            steuerelement(Of CheckBox)(form, "chkPDF").Checked = True
            steuerelement(Of CheckBox)(form, "chkXLS").Checked = xls
            steuerelement(Of CheckBox)(form, "chkAufteilenMandant").Checked = aufteilen
            steuerelement(Of CheckBox)(form, "chkUmlaute").Checked = True
            ' This check is coupled to aufteilen: the split test reads its files from a
            ' "31.12.2024" subfolder, while the unsplit test reads them straight from the output
            ' folder.
            steuerelement(Of CheckBox)(form, "chkStichtagAsFolder").Checked = aufteilen
            ' The field is cleared first because the wait loop below ends only on a thread that is
            ' set and finished, and a thread left over from an earlier export would otherwise end
            ' it at once.
            expoAss.trdVerm = Nothing

            If ueberMenue Then
                DirectCast(form.MenuStrip1.Items("mnuExport"), ToolStripMenuItem).DropDownItems("mnuExportStart").PerformClick()
            Else
                start.PerformClick()
            End If
            Dim ende = Date.Now.AddSeconds(60)
            ' The loop waits until the export thread has run to its end and the form has
            ' re-enabled pnlMain, but for at most 60 seconds, so a stuck export fails the asserts
            ' below instead of blocking the test run.
            Do Until (expoAss.trdVerm IsNot Nothing AndAlso Not expoAss.trdVerm.IsAlive AndAlso form.pnlMain.Enabled) OrElse Date.Now > ende
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop

            Assert.Equal("Fertig", form.StatusStripInfo.Text)
            Assert.True(GlobalVars.hpr5Conn.isClosed)
        Finally
            form.Dispose()
        End Try
        Return ausgabe
    End Function

    <Fact>
    Public Sub Start_nachMandantenGetrennt_schreibtJeMandantPdfUndXlsx()
        Dim ordner = Path.Combine(exportieren(True, True), "31.12.2024")

        Dim dateien = Directory.GetFiles(ordner).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d)
        ' Each name is built from the Mandant (with ü written as ue), the report path without its
        ' slash, and the year; there is one PDF and one XLSX per Mandant.
        Assert.Equal({"Nordhafen_ReportsHochrechnung_2024.pdf", "Nordhafen_ReportsHochrechnung_2024.xlsx",
                      "Suederstadt_ReportsHochrechnung_2024.pdf", "Suederstadt_ReportsHochrechnung_2024.xlsx",
                      "Westtal_ReportsHochrechnung_2024.pdf", "Westtal_ReportsHochrechnung_2024.xlsx"}, dateien)
        Dim text = File.ReadAllText(Path.Combine(ordner, "Suederstadt_ReportsHochrechnung_2024.pdf"))
        Assert.Contains("Bericht: Hochrechnung.frx (Mandant)", text)
        Assert.Contains("Kategorie: Mandant; Bestand=-1; Mandant=1; Person=0", text)
        Assert.Contains("Parameter Anzahl-TW=5", text)
        ' These are the 2025 amounts for Mandant 1 that HochrechnungTests checks, so the report
        ' got the same projection data.
        Assert.Contains("aktive=51000; unverfallbar=20400; anzAktive=1; anzUnverfallbar=1; jahr=2025; mid=1;", text)
        ' The XLSX file is read as plain text, and Nordhafen's file must carry Mandant 2's
        ' parameters.
        Assert.Contains("Mandant=2;", File.ReadAllText(Path.Combine(ordner, "Nordhafen_ReportsHochrechnung_2024.xlsx")))
    End Sub

    <Fact>
    Public Sub MenueStart_ohneAufteilung_schreibtEineDateiFuerDenBestand()
        ' This run goes through the menu, without the Mandant split and without XLS, so only one
        ' PDF for the whole Bestand is expected.
        Dim ordner = exportieren(False, False, True)

        Assert.Equal({"ReportsHochrechnung_2024.pdf"}, Directory.GetFiles(ordner).Select(Function(d) Path.GetFileName(d)))
        ' With no split, the export runs as category Bestand with Mandant 0.
        Assert.Contains("Kategorie: Bestand; Bestand=-1; Mandant=0; Person=0", File.ReadAllText(Path.Combine(ordner, "ReportsHochrechnung_2024.pdf")))
    End Sub

    <Fact>
    Public Sub PfadOeffnen_vorhandenerOrdner_gibtIhnWeiterUndProgrammLaeuftWeiter()
        TestUmgebung.vorbereiten()
        Dim form As New frmBestand
        Try
            hinterDerLizenzZeigen(form)
            Dim oeffnen = steuerelement(Of Button)(form, "cmdOpen")
            Dim pfad = steuerelement(Of TextBox)(form, "txtExpoPfad")

            ' A folder that does not exist must disable the open button as soon as the text
            ' changes.
            pfad.Text = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Assert.False(oeffnen.Enabled)
            pfad.Text = Path.GetTempPath()
            Assert.True(oeffnen.Enabled)
            oeffnen.PerformClick()
            Application.DoEvents()
            ' After the click the form must still be shown, meaning that opening the folder did
            ' not end or block the program.
            Assert.True(form.Visible)
        Finally
            form.Dispose()
        End Try
    End Sub
End Class
