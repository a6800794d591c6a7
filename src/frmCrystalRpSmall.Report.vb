' A Crystal Reports preview window that loads a report file, binds it to data and shows it in the
' viewer, and also keeps the user's print options and window position between sessions. Load
' restores the checkboxes, combos and geometry from My.Settings, and closeMe writes them back when
' the form closes. showReport first calls clearMe so the previous documents are closed, then
' builds the new document through fill_report. fill_report chooses how to bind data from the first
' data source's server name and the report's file name, sets the flags sqlServerWithDataset and
' isDSPrintServer, may store the filled dataset in mdsReport, and finishes by setting the report
' parameters.
Imports SyraVan.clsMultiDS
Imports SyraVan.Baustein
Imports SyraVan.HPRDB
Imports System.Data.OleDb
Imports System.IO


Partial Friend Class frmCrystalRpSmall
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the open report documents, drops the dataset references, and saves every print option
    ''' so the next Load restores it; cmbZinsanteil is saved by its displayed text.
    ''' </summary>
    Friend Sub closeMe()
        Call clearMe()
        mdsPersonen = Nothing
        mdsReport = Nothing


        My.Settings.crxSeitenzahlen = cmbCRXSeitenzahl.Text
        My.Settings.useBarwerte = chkBarwerte.Checked
        My.Settings.printZinsausweis = cmbZinsanteil.Text
        My.Settings.crxBeihilfe = chkBeihilfe.Checked
        My.Settings.crxDruckdatum = chkDruckDatum.Checked
        My.Settings.crxGetrennt = chkGetrennt.Checked
        My.Settings.crxJeMandant = chkJeMandant.Checked
        ' Geometry is saved only in the Normal state, so the bounds of a maximized window are not
        ' stored as the restore size; the format is "Top;Left;Height;Width", e.g.
        ' "100;200;700;900", which Load splits on ";".
        If Me.WindowState = FormWindowState.Normal Then My.Settings.frmCrx = Me.Top & ";" & Me.Left & ";" & Me.Height & ";" & Me.Width

        If IsNumeric(txtAnzJahre.Text) Then
        End If

    End Sub


    ''' <summary>
    ''' Every way of closing the form goes through closeMe, so settings are saved and report
    ''' documents released.
    ''' </summary>
    Private Sub frmCrystalRp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call closeMe()
    End Sub


    Private Sub frmCrystalRp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim st() As String
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Text = "HPR Druckvorschau"
            ' The archive button starts disabled while the viewer is empty; showReport and the
            ' preview click decide it again once a report is shown.
            If rptViewer.ReportSource Is Nothing Then cmdArchive.Enabled = False

            ' Beihilfe
            If glob_beih Then
                ' The Beihilfe option is shown only when glob_beih is set; otherwise it is also
                ' unchecked so a hidden option cannot affect the output.
                chkBeihilfe.Visible = True
            Else
                chkBeihilfe.Visible = False
                chkBeihilfe.Checked = False
            End If

            ' An empty setting falls back to the first combo entry; with an empty item list
            ' Items(0) throws, and the outer Catch reports it.
            If My.Settings.crxSeitenzahlen <> "" Then
                cmbCRXSeitenzahl.Text = My.Settings.crxSeitenzahlen
            Else
                cmbCRXSeitenzahl.Text = cmbCRXSeitenzahl.Items(0).ToString
            End If


            ' keine Drilldowns erlauben
            rptViewer.EnableDrillDown = False

            ' Each group of settings has its own Try, so a setting that cannot be applied skips
            ' only that group and the rest of Load continues.
            Try
                chkBarwerte.Checked = My.Settings.useBarwerte

                ' A stored "True" is mapped to the "Variante Vorjahr" entry and any other value to
                ' "Nichts andrucken"; the next Try block then assigns the raw stored text, so this
                ' mapping stays only if that block fails before reaching it.
                If My.Settings.printZinsausweis = "True" Then
                    cmbZinsanteil.Text = "Variante Vorjahr"
                Else
                    cmbZinsanteil.Text = "Nichts andrucken"
                End If
            Catch ex As Exception

            End Try

            Try
                ' The hidden checkbox stays unchecked when Beihilfe is not enabled.
                chkBeihilfe.Checked = My.Settings.crxBeihilfe AndAlso glob_beih

                chkDruckDatum.Checked = My.Settings.crxDruckdatum

                chkGetrennt.Checked = My.Settings.crxGetrennt
                chkJeMandant.Checked = My.Settings.crxJeMandant


                cmbZinsanteil.Text = My.Settings.printZinsausweis
            Catch ex As Exception

            End Try

            ' Modus windowstate: Maximize/Minimize/Normal
            If Me.WindowState = FormWindowState.Minimized Then 'Wird das Fenster minimiert ...
                Me.WindowState = FormWindowState.Normal 'dann wieder vergrößern.
            End If

            Try
                ' "0;0;0;0" and a blank value both count as no saved geometry, and the designer's
                ' position is kept.
                If My.Settings.frmCrx <> "0;0;0;0" AndAlso My.Settings.frmCrx.Trim <> "" Then
                    st = Split(My.Settings.frmCrx, ";")
                    ' The split strings are compared with numbers by VB's implicit conversion; Top
                    ' is accepted only between -5 and the working-area height minus 30, e.g. with
                    ' a height of 1040 a stored Top of 1020 is rejected so the title bar stays
                    ' reachable. Left is checked the same way against the width.
                    If st(0) > -5 And st(0) < Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - 30 Then Me.Top = st(0)
                    If st(1) > -5 And st(1) < Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 30 Then Me.Left = st(1)
                    ' Stored sizes are raised to at least 640 high and 600 wide, e.g. a saved
                    ' width of 500 becomes 600.
                    If st(2) < 640 Then
                        Me.Height = 640
                    Else
                        Me.Height = st(2)
                    End If
                    If st(3) < 600 Then
                        Me.Width = 600
                    Else
                        Me.Width = st(3)
                    End If
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' Any other failure during Load is shown with Baustein.header as the caption; the
            ' cursor is reset after the Try, so it is restored either way.
            MsgBox(ex.Message, MsgBoxStyle.Information, Baustein.header)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Closes the ReportDocument in the viewer and the export document, releasing their engine
    ''' resources, and clears both references; it runs before each new report and on close.
    ''' </summary>
    Private Sub clearMe()
        If Not rptViewer.ReportSource Is Nothing Then
            Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument
            rpt = CType(rptViewer.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            If rpt IsNot Nothing Then rpt.Close()
            rptViewer.ReportSource = Nothing
        End If
        If Not repDocExpo Is Nothing Then
            repDocExpo.Close()
            repDocExpo = Nothing
        End If

    End Sub

    ''' <summary>
    ''' The mdsPersonen parameter hides the form field of the same name, and mandanten is passed to
    ''' fill_report as its client argument.
    ''' </summary>
    Friend Sub showReport(ByVal reportTitle As String, ByVal kategorie As String, ByVal mdsPersonen As clsMultiDS, ByVal mandanten As String)
        Call clearMe()
        Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument

        rpt = fill_report(mandanten, reportTitle, kategorie, mdsPersonen)
        ' fill_report returns Nothing when the file is missing, the report type is rejected, data
        ' loading fails or parameters cannot be set; because clearMe already ran, the viewer then
        ' stays empty.
        If rpt Is Nothing Then Exit Sub
        cmbReports.Text = reportTitle
        Try
            rptViewer.ShowRefreshButton = False
            rptViewer.ShowCloseButton = False
            rptViewer.ShowGroupTreeButton = False
            If option_eakte Then
                ' Archiving needs exactly one entry in LetzteMandanten and the save permission,
                ' e.g. "12" splits into one part and can be enabled, while "12;15" gives two parts
                ' and disables it.
                cmdArchive.Enabled = My.Settings.LetzteMandanten.Split(";").Length = 1 AndAlso berechtigungEakteSpeichern

            Else
                cmdArchive.Enabled = False
            End If
            rptViewer.ReportSource = rpt
        Catch ex As Exception
            MsgBox("Fehler beim Anzeigen des Berichtes: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the .rpt file, binds its data according to the data source and file name, adjusts the
    ''' person sort, sets parameters and returns the document; the caller owns it and must close it,
    ''' and every failure path closes it itself before returning Nothing.
    ''' </summary>
    Friend Function fill_report(ByVal actMandant As String, ByVal reportTitle As String,
                      ByVal kategorie As String, ByVal mdsAktuellePerson As clsMultiDS) As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim t As CrystalDecisions.CrystalReports.Engine.Table
        Dim dset As dsTORLALIN
        Dim subrp As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim logonInfo As CrystalDecisions.Shared.TableLogOnInfo
        Dim usePrintserver As Boolean = False
        Dim strErg As String
        ' strErg is "J" only for the title "Ergebnis" and is used only by the final parameter
        ' step.
        If reportTitle = "Ergebnis" Then
            strErg = "J"
        Else
            strErg = "N"
        End If
        ' An empty file name returns Nothing without a message; a name whose file does not exist
        ' shows one.
        Dim reportFile As String = getReportFileName(reportTitle)
        If reportFile.Length = 0 Then Return Nothing
        If Not File.Exists(reportFile) Then
            MsgBox("Reportdatei '" & reportFile & "' ist nicht vorhanden.")
            Return Nothing
        End If

        ' Keeps the path after "\reports\", whose length is 9, e.g. "C:\App\Reports\hpr505.rpt"
        ' gives "hpr505.rpt"; this short name selects the binding below and is passed to
        ' putReportParams.
        Dim shortReportFile As String = reportFile.Substring(reportFile.IndexOf("\reports\", System.StringComparison.CurrentCultureIgnoreCase) + 9)
        Try
            rpt.FileName = reportFile
            If isDebugMode Then status.Text = shortReportFile

            usePrintserver = False

            ' With usePrintserver fixed to False, the first connection's server name decides: a
            ' name ending in ".mdb" sets dataset mode without print server, "dsPrintServer" sets
            ' both flags, and any other name clears both so the report logs on to the server
            ' itself.
            If usePrintserver OrElse rpt.DataSourceConnections(0).ServerName.ToLower.EndsWith(".mdb") Then
                sqlServerWithDataset = True
                isDSPrintServer = False
            ElseIf rpt.DataSourceConnections(0).ServerName = "dsPrintServer" Then
                isDSPrintServer = True
                sqlServerWithDataset = True
            Else
                sqlServerWithDataset = False
                isDSPrintServer = False
            End If

            ' Wenn das Datenquellen-Servername ein Datenset ist, das muss auch übergeben werden
            If rpt.DataSourceConnections(0).ServerName.ToLower = "dszuf" Then
                If kategorie = "Mandant" Then
                    rpt.SetDataSource(getZufDS(actMandant))
                Else
                    rpt.SetDataSource(getZufDS(-1))
                End If
                putReportParams(rpt, shortReportFile, "", reportTitle)
                logonInfo = New CrystalDecisions.Shared.TableLogOnInfo
                logonInfo.ConnectionInfo.DatabaseName = DATA_MDB
                logonInfo.ConnectionInfo.UserID = ""
                logonInfo.ConnectionInfo.Password = hppw()
                For Each t In rpt.Database.Tables
                    t.ApplyLogOnInfo(logonInfo)
                Next

                ' Subreports get the filter "-1" and the same logon info as the main tables.
                For Each subrp In rpt.Subreports
                    Call AddFilter("-1", subrp)
                    For Each t In subrp.Database.Tables
                        t.ApplyLogOnInfo(logonInfo)
                    Next
                Next

                Return rpt
            Else
                Select Case shortReportFile.ToLower
                    ' No binding is done for torlalin1.rpt; it continues straight to the sort
                    ' adjustment and parameter step.
                    Case "torlalin1.rpt"

                    ' hpr509 always passes False as the second argument of
                    ' getTeilwertEntwicklungMDS, while hpr508 passes True for a single client and
                    ' the chkJeMandant state otherwise; both pass the chkBarwerte state.
                    Case "hpr509.rpt"
                        If kategorie = "Mandant" Then
                            dset = getTeilwertEntwicklungMDS(actMandant, False, chkBarwerte.Checked)
                            rpt.SetDataSource(dset)
                        Else
                            dset = getTeilwertEntwicklungMDS(-1, False, chkBarwerte.Checked)
                            rpt.SetDataSource(dset)
                        End If
                        setMDStoSubreport(rpt, dset)
                        putReportParams(rpt, "hpr509.rpt", "", reportTitle)
                        Return rpt

                    Case "hpr508.rpt"
                        If kategorie = "Mandant" Then
                            dset = getTeilwertEntwicklungMDS(actMandant, True, chkBarwerte.Checked)
                            rpt.SetDataSource(dset)
                        Else
                            dset = getTeilwertEntwicklungMDS(-1, chkJeMandant.Checked, chkBarwerte.Checked)
                            rpt.SetDataSource(dset)
                        End If
                        setMDStoSubreport(rpt, dset)
                        putReportParams(rpt, "hpr508.rpt", "", reportTitle)
                        Return rpt

                    ' hpr518 and hpr519 are bound the same way from the Beihilfe dataset, without
                    ' the Barwerte option; like hpr508 and hpr509 they return early with
                    ' parameters set under the fixed file name.
                    Case "hpr518.rpt"
                        If kategorie = "Mandant" Then
                            dset = getTeilwertEntwicklungBeihMDS(actMandant, True)
                            rpt.SetDataSource(dset)
                        Else
                            dset = getTeilwertEntwicklungBeihMDS(-1, chkJeMandant.Checked)
                            rpt.SetDataSource(dset)
                        End If
                        setMDStoSubreport(rpt, dset)
                        putReportParams(rpt, "hpr518.rpt", "", reportTitle)
                        Return rpt

                    Case "hpr519.rpt"
                        If kategorie = "Mandant" Then
                            dset = getTeilwertEntwicklungBeihMDS(actMandant, True)
                            rpt.SetDataSource(dset)
                        Else
                            dset = getTeilwertEntwicklungBeihMDS(-1, chkJeMandant.Checked)
                            rpt.SetDataSource(dset)
                        End If
                        setMDStoSubreport(rpt, dset)
                        putReportParams(rpt, "hpr519.rpt", "", reportTitle)
                        Return rpt

                    ' hpr505 is filled through fillMDS with the print-server flag False and kept
                    ' in mdsReport; unlike the cases above it continues to the sort and parameter
                    ' steps.
                    Case "hpr505.rpt"
                        mdsReport = fillMDS(actMandant, rpt, kategorie, mdsAktuellePerson, False)
                        If mdsReport Is Nothing Then rpt.Close() : Return Nothing
                        rpt.SetDataSource(mdsReport.DataSet)

                        setMDStoSubreport(rpt, mdsReport.DataSet)

                    ' These two report files are always rejected: the document is closed and
                    ' Nothing is returned.
                    Case "hpr5k03.rpt", "hpr5k02.rpt"
                        rpt.Close()
                        Return Nothing
                    ' Other files are bound by the category combo's text rather than the kategorie
                    ' parameter; categories other than "Bestand" and "Mandant" get no binding
                    ' here.
                    Case Else
                        Select Case cmbKategorie.Text
                            Case "Bestand"
                                ' With an Access database, every table of the report and its
                                ' subreports gets logon info built from DATA_MDB with an empty
                                ' user and the hppw() password.
                                If GlobalVars.hpr5Conn.server = serverTyp.ACCESS Then
                                    logonInfo = New CrystalDecisions.Shared.TableLogOnInfo
                                    logonInfo.ConnectionInfo.DatabaseName = DATA_MDB
                                    logonInfo.ConnectionInfo.UserID = ""
                                    logonInfo.ConnectionInfo.Password = hppw()

                                    For Each t In rpt.Database.Tables
                                        t.ApplyLogOnInfo(logonInfo)
                                    Next

                                    For Each subrp In rpt.Subreports
                                        For Each t In subrp.Database.Tables
                                            t.ApplyLogOnInfo(logonInfo)
                                        Next
                                    Next

                                Else
                                    ' For a server database, dataset mode fills the data through
                                    ' fillMDS, passing whether the print server was detected;
                                    ' otherwise logonServerRep connects the report to the server
                                    ' directly.
                                    If sqlServerWithDataset Then
                                        mdsReport = fillMDS(actMandant, rpt, kategorie, mdsAktuellePerson, isDSPrintServer)
                                        If mdsReport Is Nothing Then rpt.Close() : Return Nothing
                                        rpt.SetDataSource(mdsReport.DataSet)
                                        ' In the Bestand branch each table is also given the
                                        ' dataset directly, which the Mandant branch does not do.
                                        For Each t In rpt.Database.Tables
                                            t.SetDataSource(mdsReport.DataSet)
                                        Next

                                        setMDStoSubreport(rpt, mdsReport.DataSet)
                                    Else
                                        logonServerRep(rpt)
                                    End If

                                End If
                                ' Bestand uses the filter "-1" on the main report, applied after
                                ' the data is bound.
                                Call AddFilter("-1", rpt)

                                For Each subrp In rpt.Subreports

                                Next
                            Case "Mandant"
                                ' Mandant sets the client filter on the main report and each
                                ' subreport before any data is bound.
                                Call AddFilter(actMandant,
                                    rpt)
                                For Each subrp In rpt.Subreports
                                    Call AddFilter(actMandant, subrp)
                                Next
                                If Not GlobalVars.hpr5Conn.server = serverTyp.ACCESS Then
                                    If sqlServerWithDataset Then
                                        mdsReport = fillMDS(actMandant, rpt, kategorie, mdsAktuellePerson, isDSPrintServer)
                                        If mdsReport Is Nothing Then rpt.Close() : Return Nothing
                                        rpt.SetDataSource(mdsReport.DataSet)

                                        setMDStoSubreport(rpt, mdsReport.DataSet)

                                    Else


                                        logonServerRep(rpt)
                                    End If
                                Else
                                    logonInfo = New CrystalDecisions.Shared.TableLogOnInfo
                                    logonInfo.ConnectionInfo.DatabaseName = DATA_MDB
                                    logonInfo.ConnectionInfo.UserID = ""
                                    logonInfo.ConnectionInfo.Password = hppw()

                                    For Each t In rpt.Database.Tables
                                        t.ApplyLogOnInfo(logonInfo)
                                    Next


                                    For Each subrp In rpt.Subreports
                                        For Each t In subrp.Database.Tables
                                            t.ApplyLogOnInfo(logonInfo)
                                        Next
                                    Next
                                End If
                        End Select

                End Select
            End If


        Catch ex As Exception
            ' Any error while opening or binding shows a message, closes the document and returns
            ' Nothing.
            MsgBox("Fehler beim Öffnen des Reports: " & ex.Message)
            rpt.Close()
            Return Nothing
        End Try

        ' For a table named Person, the first sort field on {person.name} or {person.persnr} is
        ' pointed at Name when exportBaustein.globSortField is "A" and at PersNr otherwise; Exit
        ' For stops after that field, and errors are swallowed so the report keeps its original
        ' sort.
        Try
            ' Bug cr2008 hpr518/19 hpr713 usw
            ' fehlt Person.Name in Liste fehlt, krash-gefahr

            For Each tbl As CrystalDecisions.CrystalReports.Engine.Table In rpt.Database.Tables

                If tbl.Name = "Person" Then
                    Dim sortOrder As String = exportBaustein.globSortField

                    For Each sortFld As CrystalDecisions.CrystalReports.Engine.SortField In rpt.DataDefinition.SortFields

                        If sortFld.Field.FormulaName.ToLower = "{person.name}" Or sortFld.Field.FormulaName.ToLower = "{person.persnr}" Then

                            If sortOrder = "A" Then
                                Try
                                    sortFld.Field = CType(rpt.Database.Tables("Person").Fields("Name"), CrystalDecisions.CrystalReports.Engine.FieldDefinition)
                                    Exit For
                                Catch sortEx As Exception
                                    Exit For
                                End Try
                            End If

                            Try
                                sortFld.Field = CType(rpt.Database.Tables("Person").Fields("PersNr"), CrystalDecisions.CrystalReports.Engine.FieldDefinition)
                                Exit For
                            Catch sortEx As Exception
                                Exit For
                            End Try

                        End If
                    Next

                End If

            Next

        Catch ex As Exception

        End Try

        ' If the parameters cannot be set, the report is closed, none is returned and nothing is
        ' shown.
        If Not putReportParams(rpt, shortReportFile, strErg, reportTitle) Then rpt.Close() : Return Nothing
        ' Reached only after the parameters were set, so the caller gets a report that can be
        ' shown.
        Return rpt

    End Function

    ''' <summary>
    ''' Refills the report list for the new category; the filter panel is enabled only for "Bestand"
    ''' and "Mandant", and the report directory is used only when the database is not Access and the
    ''' category is not "Person". The checkboxes are then set for the selected report's file.
    ''' </summary>
    Private Sub cmbKategorie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKategorie.SelectedIndexChanged
        Dim reportFile As String
        Dim takeReportDir As Boolean = Not (GlobalVars.hpr5Conn.server = serverTyp.ACCESS) And Not (cmbKategorie.Text = "Person")
        Me.Cursor = Cursors.WaitCursor
        Call fillCmbReports(cmbKategorie.Text)
        Select Case cmbKategorie.Text
            Case "Bestand", "Mandant"
                pnlFilter.Enabled = True
            Case Else
                pnlFilter.Enabled = False
        End Select
        reportFile = ReportDesc.getReportFileFromTitle(cmbReports.Text, takeReportDir, "Reports")
        handleCheckboxes(reportFile)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnVorschau_Click(sender As Object, e As EventArgs) Handles cmdVorschau.Click
        Try
            ' The button is disabled to block a second run while the preview loads. Errors are
            ' shown and caught, so the button is always re-enabled at the end.
            cmdVorschau.Enabled = False
            ' When the category combo cannot take focus, e.g. because it or the form is hidden or
            ' disabled, no preview is run and the button is simply enabled again.
            If cmbKategorie.CanFocus Then
                Try
                    kategorie = cmbKategorie.Text
                    ' The kategorie field takes the combo text before listenDruck runs, and the
                    ' saved client list is passed as it is stored, ";"-separated.
                    listenDruck(kategorie, mdsPersonen, My.Settings.LetzteMandanten)
                    If option_eakte AndAlso rptViewer.ReportSource IsNot Nothing AndAlso cmbKategorie.Text <> "Bestand" Then
                        ' Archiving needs exactly one client and the save permission.
                        ' Category "Bestand" never enables archiving.
                        cmdArchive.Enabled = My.Settings.LetzteMandanten.Split(";").Length = 1 AndAlso berechtigungEakteSpeichern
                    Else
                        cmdArchive.Enabled = False
                    End If

                Catch ex As Exception
                    MsgBox("Fehler beim Anzeigen des Berichtes: " & ex.Message)
                End Try

            End If
        Catch ex As Exception

        End Try
        cmdVorschau.Enabled = True
    End Sub
End Class
