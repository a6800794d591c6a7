''' <summary>
''' Exports reports as PDF and/or XLSX files, either one file per client row of the Mandant table or
''' one file for the whole stock, depending on My.Settings.AufteilenMandant. doExpoAss reads the
''' report choice and output flags from the settings and builds each target path with getFilename,
''' which calls umlauteRaus. It then hands each path to doDrucken, which sets up a fresh
''' FastReportViewer form, loads the data, selects the report and writes the files. It shares state
''' with other modules: expoPath, stichtag, globFrmBestand and globSortField from exportBaustein,
''' plus hpr5Conn and glob_break. berechnungsJahr must be set before doExpoAss runs.
''' </summary>
Module expoAss
    Friend Const zaNix As String = "Nichts andrucken"
    Friend Const zaKPMG As String = "Variante Vorjahr"
    Friend Const zaVV As String = "Variante Abzinsung"
    ''' <summary>
    ''' Parameter and key names passed to the report viewer; P_MANDANT also serves as the dictionary
    ''' key, the DataTable name, the label and the report category.
    ''' </summary>
    Private Const P_JE_MANDANT As String = "je Mandant"
    Private Const P_DRUCK_DATUM As String = "Druck-Datum"
    Private Const P_SEITEN_ANZAHL As String = "Seiten-Anzahl"
    Private Const P_PERSONEN_GRUPPEN As String = "Personen-Gruppen"
    Private Const P_TECHN_RENTNER As String = "Techn Rentner anzeigen"
    Private Const P_Prognose As String = "Prognose"
    Private Const P_UNTERSCHIEDSBETRAG As String = "Unterschiedsbetrag EStG"
    Private Const P_BEIHILFE As String = "Beihilfe"
    Private Const P_ANZAHL_TW As String = "Anzahl-TW"
    Private Const P_HEADLINE As String = "Headline"
    Private Const P_DRUCKE_ZINS_AUFWAND As String = "Drucke Zins-Aufwand"
    Private Const P_ZINS_AUFWAND_VJ As String = "Zins-Aufwand Vorjahr"
    Private Const P_ZINS_AUFWAND_ABZ As String = "Zins-Aufwand Abzinsung"
    Private Const P_ANONYMISIERT As String = "Anonymisieren"
    Private Const P_BARWERTE As String = "Barwerte Anzeigen"
    Private Const P_MANDANT As String = "Mandant"
    Private Const P_SORTIERUNG As String = "Sortierung"
    Private Const P_KOMPAKT As String = "kompakt"
    Private Const P_STICHTAG As String = "Stichtag"
    Private Const P_KATEGORIE As String = "kategorie"
    Private Const P_ID As String = "id"
    Private Const P_FOOTER As String = "footer"

    ''' <summary>
    ''' Becomes the last part of every generated file name and is passed on to each doDrucken call.
    ''' </summary>
    Friend berechnungsJahr As String

    Friend WithEvents trdVerm As System.Threading.Thread

    Friend Sub doExpoAss()
        Dim dtMandant As DataTable
        Dim dr As DataRow
        Dim mandantName As String
        Dim mds As clsMultiDS
        Dim reportPath As String
        Dim liste As String
        Dim mandantID As Long
        Dim dicReports As Generic.Dictionary(Of String, Generic.List(Of FastReportViewer.ReportElement))
        Dim reportsMandant As Generic.List(Of FastReportViewer.ReportElement)
        Dim reportsPerson As Generic.List(Of FastReportViewer.ReportElement)
        Dim pdf As Boolean
        Dim xls As Boolean

        ' Indexing the returned dictionary with "Mandant" and "Person" throws if loadReports
        ' returns no entry under either key.
        dicReports = FastReportViewer.ReportVerwaltung.loadReports("", "")
        reportsMandant = dicReports(P_MANDANT)
        reportsPerson = dicReports("Person")
        ' Only the text before the first "|" of this stored entry goes into the file name.
        liste = My.Settings.LetzterReport
        pdf = My.Settings.pdf
        xls = My.Settings.xls
        ' Clears any earlier cancel request; the flag is checked again between the steps below.
        glob_break = False
        ' Guarantees a trailing separator, so "C:\Export" becomes "C:\Export\" before names are
        ' appended.
        If Not (expoPath.EndsWith("\") Or expoPath.EndsWith("/")) Then
            expoPath = expoPath & "\"
        End If
        If My.Settings.AufteilenMandant Then
            ' mit Aufteilung nach Mandanten
            mds = New clsMultiDS("Select id,Mitglied,mandantname from mandant order by mitglied,mandantname", P_MANDANT, hpr5Conn)
            dtMandant = mds.DataTable(P_MANDANT)
            For Each dr In dtMandant.Rows
                mandantID = dr.Item(P_ID)
                ' The file name uses mitglied and falls back to mandantname when mitglied is null.
                If dr.Item("mitglied") Is Nothing OrElse IsDBNull(dr.Item("mitglied")) Then
                    mandantName = dr.Item("mandantname")
                Else
                    mandantName = dr.Item("mitglied")
                End If
                ' One subfolder named after stichtag holds all client files; creating an existing
                ' directory does not fail, so repeating this per row is harmless.
                My.Computer.FileSystem.CreateDirectory(expoPath & stichtag)
                ' For client "Stadt A" and liste "Reports/Liste.frx|x", the name is "Stadt
                ' A_ReportsListe_" & berechnungsJahr, with no extension; doDrucken appends ".pdf"
                ' or ".xlsx".
                reportPath = expoPath & stichtag & "\" & getFilename(mandantName, liste, berechnungsJahr)
                If glob_break Then Exit Sub
                globFrmBestand.StatusStripInfo.Text = IO.Path.GetFileName(reportPath)
                ' DoEvents lets pending UI messages run, so glob_break is checked again right
                ' after it. Leaving the sub on a cancel skips the "Fertig" status and the closing
                ' of the connection.
                Application.DoEvents()
                If glob_break Then Exit Sub
                ' print is False, so only file exports happen, filtered to this client.
                doDrucken(liste, berechnungsJahr, mandantID, False, pdf, xls, reportPath, "", "", P_MANDANT)
                If glob_break Then Exit Sub
            Next
        Else
            ' Without splitting, a single file without a client part is written straight into
            ' expoPath, with no stichtag subfolder. mandantId -1 selects the whole stock with
            ' category "Bestand".
            reportPath = expoPath & getFilename("", liste, berechnungsJahr)
            doDrucken(liste, berechnungsJahr, -1, False, pdf, xls, reportPath, "", "", "Bestand")
        End If
        globFrmBestand.StatusStripInfo.Text = "Fertig"
        ' Later database access needs hpr5Conn reopened, for example through openSQLDB or
        ' openAccessDB.
        If Not (hpr5Conn Is Nothing) AndAlso Not (hpr5Conn.isClosed) Then hpr5Conn.CloseConn()
    End Sub

    Friend Function getFilename(ByVal mandant As String, ByVal liste As String, ByVal berechnungsJahr As String) As String
        ' The client name is part of the file name only when exports are split per client.
        If My.Settings.AufteilenMandant Then
            ' mit Aufteilung nach Mandanten
            ' Characters that no file name may hold, and both slashes, become "_" in the client name.
            Return String.Join("_", umlauteRaus(mandant).Split(IO.Path.GetInvalidFileNameChars().Concat("\/").ToArray())) & "_" & umlauteRaus(liste.Trim.Split("|"c)(0).Trim).Replace("\", "").Replace("/", "").Replace(".frx", "") & "_" & berechnungsJahr
        Else
            Return umlauteRaus(liste.Trim.Split("|"c)(0).Trim).Replace("\", "").Replace("/", "").Replace(".frx", "") & "_" & berechnungsJahr
        End If
    End Function

    Private Function umlauteRaus(ByVal filename As String) As String
        ' The setting is compared as the text "True". For example, "Müller" becomes "Mueller" and
        ' "ß" becomes "sz".
        If My.Settings.Umlaute = "True" Then
            filename = filename.Replace("Ä", "Ae")
            filename = filename.Replace("ä", "ae")
            filename = filename.Replace("Ü", "Ue")
            filename = filename.Replace("ü", "ue")
            filename = filename.Replace("Ö", "Oe")
            filename = filename.Replace("ö", "oe")
            filename = filename.Replace("ß", "sz")
        End If
        Return filename
    End Function

    ''' <summary>
    ''' This overload takes a single Object whose keys must all exist, matching the Object signature
    ''' of ParameterizedThreadStart.
    ''' </summary>
    Private Sub doDrucken(ByVal p As Object)
        doDrucken(p("reportName"), p("berechnungsJahr"), p("mandantId"), p("print"), _
                  p("pdf"), p("xls"), p("expoPath"), _
                  p("lblPersonZusatz1"), p("lblPersonZusatz2"), p(P_KATEGORIE))
    End Sub

    ''' <summary>
    ''' expoPath here is the full output path without its extension, not the module-level folder.
    ''' </summary>
    Private Sub doDrucken(ByVal reportName As String, ByVal berechnungsJahr As String, ByVal mandantId As String, _
                          ByVal print As Boolean, ByVal pdf As Boolean, ByVal xls As Boolean, ByVal expoPath As String, _
                          ByVal lblPersonZusatz1 As String, ByVal lblPersonZusatz2 As String, ByVal kategorie As String)
        Dim frmFR As FastReportViewer.frmFastReportsViewer
        Dim version As FastReportViewer.HPRVersion

        version = New FastReportViewer.HPRVersion("Export 6.1.0.0", "1.0", "1.0")
        ' A new viewer is built for every call and gets its connection details from hpr5Conn, so
        ' hpr5Conn must be open.
        frmFR = New FastReportViewer.frmFastReportsViewer(version, hpr5Conn.connStr, hpr5Conn.provider, hpr5Conn.db, hpr5Conn.pw, hpr5Conn.userid, hpr5Conn.source, "Reports")
        Application.DoEvents()
        Try
            ' Resets the shared sort field before every export.
            globSortField = "A"
            ' -1 selects the whole stock with the caller's category. Any other value filters to
            ' that client, and the category is then always "Mandant", whatever kategorie holds.
            If mandantId = -1 Then
                ' Drucken Bestandsliste
                frmFR.setBestand(-1)
                frmFR.setMandant(0)
                frmFR.setPerson(0)
                frmFR.setKategorie(kategorie)
            Else
                frmFR.setBestand(-1)
                frmFR.setMandant(mandantId)
                frmFR.setPerson(0)
                frmFR.setKategorie(P_MANDANT)
            End If
            frmFR.setRelevanteBerichteAnzeigen(False)
            frmFR.setLblMandant(P_MANDANT)
            frmFR.setNachPNRSortieren(False)
            ' Advanced Settings
            frmFR.setCustom(FastReportViewer.frmFastReportsViewer.CustomType.BST, "")
            ' Page numbering is passed as True only when the setting reads exactly "Fortlaufend".
            frmFR.addParam(P_SEITEN_ANZAHL, My.Settings.crxSeitenzahlen = "Fortlaufend")
            frmFR.addParam(P_DRUCK_DATUM, My.Settings.crxDruckdatum)
            frmFR.addParam(P_BEIHILFE, My.Settings.crxBeihilfe)
            frmFR.addParam(P_ANZAHL_TW, My.Settings.anzTwZeilen)
            frmFR.addParam(P_PERSONEN_GRUPPEN, My.Settings.crxGetrennt)
            frmFR.addParam(P_ANONYMISIERT, My.Settings.Anonymisieren)
            frmFR.addParam("JeMandant", True)
            ' The order matters: parameters first, then data loading and initLoad, and only then
            ' report selection. The exports below use the selected report.
            DSToFRX.loadAll(frmFR)
            frmFR.initLoad()
            ' The "Reports/" prefix is stripped so the name matches the viewer's list entry.
            frmFR.changeListBox(reportName.Replace("Reports/", ""))
            If print Then frmFR.exportReport("")
            If pdf Then
                frmFR.exportReport(expoPath & ".pdf")
            End If
            If xls Then
                frmFR.exportReport(expoPath & ".xlsx")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Drucken: " & ex.Message, vbInformation, header)
        Finally
            frmFR = Nothing
            ' Runs whether or not the export succeeded, so the progress bar is always hidden.
            globFrmBestand.pgbar.Visible = False
            Application.DoEvents()
        End Try
    End Sub


    Private Sub printKonstant()

    End Sub

End Module
