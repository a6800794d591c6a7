' Main window of the export tool: it opens an Access file or SQL database, lets the user pick a
' report list, output formats and a target folder, and runs the export off the UI thread. Load
' restores saved settings, applies a DATA_MDB command-line path, opens the database through
' fillPnlStart and checks the stored licence, showing the licence panel when it is not accepted.
' StartExport validates input and starts a BackgroundWorker whose DoWork runs expoAss.doExpoAss on
' its own STA thread; RunWorkerCompleted restores the UI and closes GlobalVars.hpr5Conn.
' GlobalVars.glob_break is the shared cancel flag: screenwait(True) clears it, while
' screenwait(False) and the cancel-button handlers set it.
Imports System.IO
Imports System.ComponentModel
Imports System.Threading
Imports FastReportViewer


Public Class frmBestand

    ''' <summary>
    ''' Stays True until Load has run to its end. buildFileName skips saveSettings while it is set,
    ''' so change events raised while Load fills the controls do not write half-restored values into
    ''' My.Settings. If Load throws before the reset, it stays True and buildFileName never saves.
    ''' </summary>
    Private programIsStarting As Boolean = True

    ''' <summary>
    ''' A fresh instance is assigned for each export in StartExport; because the field is
    ''' WithEvents, the DoWork and RunWorkerCompleted handlers attach to each new instance.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As BackgroundWorker

    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Long)


    ''' <summary>
    ''' Disables the form, copies control values into My.Settings and then persists them with Save;
    ''' saveSettings alone only changes the in-memory settings. Saving is skipped when the licence
    ''' dialog was cancelled with an empty licence.
    ''' </summary>
    Private Sub frmBestand_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Enabled = False

        If GlobalVars.exportlizenzeingabecancelled Then
            'das Programm ist aufgrund einer falschen Lizenzeingabe schon beendet worden.
            Exit Sub
        End If

        saveSettings()

        My.Settings.Save()
    End Sub


    Private Sub frmBestand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        screenwait(True, "Starte")
        Try

            ' Upgrade pulls values saved by an earlier build of the application; the flag stops it
            ' from running again on later starts.
            If Not My.Settings.SettingsUpgraded Then
                My.Settings.Upgrade()
                My.Settings.SettingsUpgraded = True
            End If

            exportBaustein.globFrmBestand = Me

            Try
                GlobalVars.isEntwUmgebung = File.Exists(GlobalVars.applicationPath & "\SyraVan.vshost.exe")
                System.Windows.Forms.Application.DoEvents()
            Catch ex As Exception
                GlobalVars.isEntwUmgebung = False
            End Try

            ' crx_lib holds the folder above Reports: the program-data folder when it has a
            ' Reports subfolder, otherwise hpr5ApplicationPath. fillCmbReports appends \Reports to
            ' it.
            If Directory.Exists(General.getProgramData() & "\Reports") Then
                GlobalVars.crx_lib = General.getProgramData()
            Else
                GlobalVars.crx_lib = Settings.hpr5ApplicationPath

            End If

            Settings.setRegValue("Software\Qualelio Information GmbH\HPR5Export\Application", "SyraVanApplicPath", GlobalVars.applicationPath)

            Me.Text = "HPR6 Export " & exportBaustein.getReleaseExportBST()

            ' Both file types are registered before fillPnlStart opens a database further down:
            ' .mdb with the JET provider and .accdb with OLEDB.
            HPRDB.provider.Add(providerFactory.AdoNetProvider.JET, "mdb", Nothing, Nothing)
            HPRDB.provider.Add(providerFactory.AdoNetProvider.OLEDB, "accdb")

            setBerechtigung()

            Me.Show()

            fillCmbReports(GlobalVars.crx_lib & "\Reports")

            ' loadSettings runs after the report list is filled and before the command line is
            ' read, so a DATA_MDB argument overrides the path restored from LetzteDatenbank.
            loadSettings()

            If Command().IndexOf("DATA_MDB=") > -1 Then
                ' Takes everything after the 9-character marker DATA_MDB= up to the end of the
                ' command line. For DATA_MDB=C:\x\b.accdb it yields C:\x\b.accdb. Any later
                ' argument stays in the string, File.Exists then fails and the restored path is
                ' kept.
                Dim tmpDB = Command().Substring(Command().IndexOf("DATA_MDB=") + 9)
                If File.Exists(tmpDB) Then
                    txtDatenbank.Text = tmpDB
                End If
            End If
            fillPnlStart()

            buildStartScreen()

            exportBaustein.maxHPRVersion = getMaxHPRVersion()
            System.Windows.Forms.Application.DoEvents()
            ' Called while programIsStarting is still True, so the first file name is built
            ' without saving settings.
            buildFileName()

            programIsStarting = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Baustein.header)
        Finally
            screenwait(False, "")
        End Try

    End Sub

    Private Function getMaxHPRVersion() As String

        If File.Exists(Settings.hpr5ApplicationPath & "\HPR6.exe") Then
            Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(Settings.hpr5ApplicationPath & "\HPR6.exe")
            exportBaustein.maxHPRVersion = fvi.FileVersion

            Return exportBaustein.maxHPRVersion
        End If

        If File.Exists(Settings.hpr5ApplicationPath & "\HPR5.exe") Then
            Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(Settings.hpr5ApplicationPath & "\HPR5.exe")
            exportBaustein.maxHPRVersion = fvi.FileVersion
            If exportBaustein.maxHPRVersion.StartsWith("5.0.") Then
                exportBaustein.maxHPRVersion = exportBaustein.maxHPRVersion.Replace("5.0.", "5.5.")
            End If
        End If

        Return exportBaustein.maxHPRVersion

    End Function


    ''' <summary>
    ''' When the folder is missing the user may pick another one. On OK, crx_lib becomes the chosen
    ''' folder's parent; on Cancel the missing path is passed on unchanged. Only entries under the
    ''' Mandant key are listed. Each Add has its own Try, so a failing entry shows a message and the
    ''' rest are still added.
    ''' </summary>
    Friend Sub fillCmbReports(ByVal reportpath As String)

        If Not My.Computer.FileSystem.DirectoryExists(reportpath) Then
            Dim folderDlg As New FolderBrowserDialog()
            folderDlg.Description = "Berichte-Pfad '" & reportpath & "' nicht gefunden. Bitte anderes Verzeichnis auswählen."
            folderDlg.ShowNewFolderButton = False
            Dim result As DialogResult = folderDlg.ShowDialog()
            If (result = DialogResult.OK) Then
                reportpath = folderDlg.SelectedPath
                GlobalVars.crx_lib = My.Computer.FileSystem.GetDirectoryInfo(reportpath).Parent.FullName
            End If
        End If

        Dim reportClmn As New DataGridViewComboBoxColumn


        'Reports aus HPROHNEJUVE, die mit Daten gefüllt werden sollen, aufzeigen
        StatusStripInfo.Text = "Lade Listen"
        Dim reportElements As Dictionary(Of String, List(Of ReportElement)) = ReportVerwaltung.loadReports(reportpath, "")

        If reportElements.ContainsKey("Mandant") Then
            Dim listRep As List(Of ReportElement) = reportElements("Mandant")
            For i As Integer = 0 To listRep.Count - 1
                Try
                    cmbReports.Items.Add(listRep(i))
                Catch ex As Exception
                    MsgBox("Fehler beim Hinzufügen von " & listRep(i).Name)
                End Try
            Next

            reportClmn.Width = 280
            reportClmn.HeaderText = "Liste"
            reportClmn.DisplayIndex = 0
            reportClmn.Name = "LISTE"

        End If

    End Sub

    ''' <summary>
    ''' A non-empty exportBaustein.connStr takes priority and always ends the method. A provider
    ''' equal to Microsoft.Jet.Oledb.4.0 opens the file named under DATA Source; any other provider
    ''' opens the SQL database and remembers its Initial Catalog. Without a connection string, the
    ''' file in txtDatenbank is opened when it exists. The Stichtag field is filled only after an
    ''' open succeeds.
    ''' </summary>
    Private Sub fillPnlStart()
        If exportBaustein.connStr <> "" Then
            Dim provider As String = General.getIniStrKey(exportBaustein.connStr, "Provider", "")

            If provider = "Microsoft.Jet.Oledb.4.0" Then
                GlobalVars.DATA_MDB = General.getIniStrKey(exportBaustein.connStr, "DATA Source", "")
                My.Settings.LetzteDatenbank = GlobalVars.DATA_MDB


                If exportBaustein.openAccessDB(GlobalVars.DATA_MDB) Then
                    txtBerechnungsstichtag.Text = addStichtag()
                End If
            Else
                If exportBaustein.openSQLDB() Then
                    My.Settings.LetzteDatenbank = General.getIniStrKey(exportBaustein.connStr, "Initial Catalog", "")
                    txtBerechnungsstichtag.Text = addStichtag()
                End If
            End If

            Exit Sub
        End If

        If txtDatenbank.Text.Trim <> "" AndAlso File.Exists(txtDatenbank.Text) Then
            If exportBaustein.openAccessDB(txtDatenbank.Text) Then
                txtBerechnungsstichtag.Text = addStichtag()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads Stichtag from the first row of RechengrundlagenAllgemein. When that fails for any
    ''' reason, such as an empty table or no open connection, it falls back to the Stichtag system
    ''' parameter.
    ''' </summary>
    Private Function addStichtag() As Date
        Try
            Dim stichtagDS = New clsMultiDS("SELECT * FROM RechengrundlagenAllgemein", "RechengrundlagenAllgemein", GlobalVars.hpr5Conn)
            Return stichtagDS.DataTable("RechengrundlagenAllgemein").Rows(0).Item("Stichtag")
        Catch ex As Exception
            Return getSysPar("Stichtag")
        End Try
    End Function


    Private Sub setBerechtigung()

    End Sub


    ''' <summary>
    ''' Only puts the chosen .mdb or .accdb path into txtDatenbank; the extension test ignores case,
    ''' and a cancelled dialog leaves the text unchanged. The database is opened later by
    ''' fillPnlStart.
    ''' </summary>
    Private Function sucheMDB() As Boolean

        Dim OFD As OpenFileDialog

        OFD = New OpenFileDialog
        OFD.Filter = " HPR Bestand|*.mdb; *.accdb"
        OFD.CheckFileExists = True
        OFD.Multiselect = False
        OFD.FileName = "hpr5.accdb"
        OFD.Title = "Suche HPR Bestandsdatenbank"

        If OFD.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Function
        End If

        Try

            If OFD.FileName.ToLower.EndsWith(".mdb") Or OFD.FileName.ToLower.EndsWith(".accdb") Then
                txtDatenbank.Text = OFD.FileName
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Öffnen der Datenbank: " & ex.Message, MsgBoxStyle.Information, Baustein.header)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The dialog starts at the current export folder, or at the application path when the box is
    ''' blank.
    ''' </summary>
    Private Function sucheVerzeichnis() As Boolean

        Dim OFD As FolderBrowserDialog

        OFD = New FolderBrowserDialog

        If txtExpoPfad.Text.Trim = "" Then
            OFD.SelectedPath = GlobalVars.applicationPath
        Else
            OFD.SelectedPath = txtExpoPfad.Text
        End If

        OFD.ShowNewFolderButton = True

        If OFD.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Return False
        End If

        Try

            txtExpoPfad.Text = OFD.SelectedPath

        Catch ex As Exception
            MsgBox("Fehler beim Öffnen der Datenbank: " & ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' fillPnlStart runs even after a cancelled dialog, so the path already in txtDatenbank is
    ''' opened again.
    ''' </summary>
    Private Sub cmdDatenbankSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call sucheMDB()
        fillPnlStart()
    End Sub

    Private Sub cmdSucheDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call sucheVerzeichnis()
    End Sub

    ''' <summary>
    ''' Checks run in order, and each failure calls screenwait(False) before leaving. The
    ''' database-file and export-folder checks apply only when there is no connection string, and a
    ''' missing export folder is created rather than rejected. Settings are saved before the PDF/XLS
    ''' check, so choices persist even when the export stops there.
    ''' </summary>
    Private Sub StartExport()


        Dim berechnungsJahr As String = ""


        Try

            exportBaustein.globFrmBestand = Me

            txtExpoPfad.Focus()
            System.Windows.Forms.Application.DoEvents()

            screenwait(True)


            If exportBaustein.connStr = "" Then
                If txtDatenbank.Text.Trim = "" Then

                    MsgBox("Datenbank nicht angegeben", MsgBoxStyle.Information, Baustein.header)
                    Call txtDatenbank.Focus()
                    screenwait(False)
                    Exit Sub
                End If


                If Not File.Exists(txtDatenbank.Text) Then
                    MsgBox("Datenbank nicht gefunden", MsgBoxStyle.Information, Baustein.header)
                    screenwait(False)
                    Exit Sub
                End If

                If txtExpoPfad.Text.Trim = "" Then
                    MsgBox("Verzeichnis nicht angegeben", MsgBoxStyle.Information, Baustein.header)

                    txtExpoPfad.Focus()
                    screenwait(False)
                    Exit Sub
                Else
                    If Not Directory.Exists(txtExpoPfad.Text) Then
                        Directory.CreateDirectory(txtExpoPfad.Text)
                    End If
                End If

                GlobalVars.DATA_MDB = txtDatenbank.Text
                If Not File.Exists(GlobalVars.DATA_MDB) Then
                    MsgBox("Bestand nicht vorhanden", MsgBoxStyle.Information, Baustein.header)
                    screenwait(False)
                    Exit Sub
                End If

            End If

            If cmbReports.Text = "" Then
                cmbReports.Focus()
                MsgBox("Liste nicht angegeben", MsgBoxStyle.Information, Baustein.header)
                screenwait(False)
                Exit Sub
            End If


            statusbar.Text = ""
            statusbar.Visible = True
            System.Windows.Forms.Application.DoEvents()

            exportBaustein.expoPath = txtExpoPfad.Text
            Call Me.saveSettings()

            If Not chkPDF.Checked And Not chkXLS.Checked Then
                MsgBox("Auswahl PDF/XLS fehlt", MsgBoxStyle.Information, Baustein.header)
                screenwait(False)
                Exit Sub
            End If


            If cmbReports.Text = "" Then
                MsgBox("Auswahl Bericht/Liste fehlt", MsgBoxStyle.Information, Baustein.header)
                screenwait(False)
                Exit Sub
            End If

            Try
                ' A parseable Stichtag gives berechnungsJahr its year as text; otherwise it stays
                ' empty and the export still starts.
                If IsDate(txtBerechnungsstichtag.Text) Then
                    berechnungsJahr = CDate(txtBerechnungsstichtag.Text).Year
                    If txtExpoPfad.Text.Trim = "" Then

                        MsgBox("Verzeichnis für Dateien angeben", MsgBoxStyle.Information, Baustein.header)
                        screenwait(False)
                        Exit Sub
                    End If

                End If


                cmdCancel.Enabled = True
                expoAss.berechnungsJahr = berechnungsJahr
                Me.BackgroundWorker1 = New BackgroundWorker

                BackgroundWorker1.RunWorkerAsync()

            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Information, Baustein.header)
            End Try
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Information, Baustein.header)
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' With the checkbox set, exportBaustein.stichtag becomes the raw Stichtag text plus a trailing
    ''' backslash, so a Stichtag of X gives X\; otherwise it is empty.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click, mnuExportStart.Click
        If chkStichtagAsFolder.Checked Then
            exportBaustein.stichtag = txtBerechnungsstichtag.Text & "\"

        Else
            exportBaustein.stichtag = ""

        End If
        StartExport()
    End Sub

    ''' <summary>
    ''' Runs doExpoAss on a new single-threaded-apartment thread, which the worker's own thread-pool
    ''' thread is not. Join blocks DoWork until the export ends, so RunWorkerCompleted fires only
    ''' after that thread has finished.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        expoAss.trdVerm = New Thread(AddressOf expoAss.doExpoAss)
        expoAss.trdVerm.SetApartmentState(ApartmentState.STA)
        expoAss.trdVerm.IsBackground = True
        expoAss.trdVerm.Start()
        expoAss.trdVerm.Join()

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork returns. It re-enables the panel while keeping the last
    ''' status text, and closes the shared connection if it is still open.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        Call screenwait(False, StatusStripInfo.Text)

        If (GlobalVars.hpr5Conn IsNot Nothing) AndAlso Not GlobalVars.hpr5Conn.isClosed Then
            GlobalVars.hpr5Conn.CloseConn()
        End If

    End Sub

    Private Function getmids() As String
        Return ""
    End Function

    ''' <summary>
    ''' Entering the wait clears glob_break and disables pnlMain. Leaving it sets glob_break,
    ''' re-enables the panel and disables cmdCancel, which StartExport enables again just before
    ''' starting the worker.
    ''' </summary>
    Friend Sub screenwait(ByVal wait As Boolean, Optional ByVal text As String = "")

        If wait = True Then

            pnlMain.Enabled = False

            Me.Cursor = Cursors.WaitCursor
            GlobalVars.glob_break = False
            StatusStripInfo.Text = text

        Else
            pnlMain.Enabled = True
            Me.Cursor = Cursors.Default
            GlobalVars.glob_break = True
            cmdCancel.Enabled = False
            StatusStripInfo.Text = text
        End If

    End Sub

    ''' <summary>
    ''' Cancel only sets glob_break and disables the button; stopping is left to code that reads the
    ''' flag. The MouseDown, MouseClick and DoubleClick handlers repeat these steps, so the flag is
    ''' already set when the button is pressed.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        cmdCancel.Enabled = False

        GlobalVars.glob_break = True

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub cmdCancel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.DoubleClick
        cmdCancel.Enabled = False

        GlobalVars.glob_break = True
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub cmdCancel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseClick
        cmdCancel.Enabled = False

        GlobalVars.glob_break = True
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub cmdCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseDown
        cmdCancel.Enabled = False

        GlobalVars.glob_break = True
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Only pumps pending messages while the pointer moves over the button.
    ''' </summary>
    Private Sub cmdCancel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseMove
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' On Error Resume Next skips any failing assignment and continues with the next one.
    ''' LetzterReport is stored with a Reports/ prefix that is stripped here. A non-numeric or
    ''' negative year count, such as -1, falls back to the AnzTeilwertZeilen system parameter. If
    ''' that value is also unusable, it falls back to 5.
    ''' </summary>
    Friend Sub loadSettings()


        On Error Resume Next
        Dim mysettings = My.Settings

        txtAnzJahre.Text = mysettings.anzTwZeilen
        chkBeihilfe.Checked = mysettings.crxBeihilfe
        cmbCRXSeitenzahl.Text = mysettings.crxSeitenzahlen
        chkGetrennt.Checked = mysettings.crxGetrennt
        chkPDF.Checked = mysettings.pdf
        chkXLS.Checked = mysettings.xls
        cmbReports.Text = mysettings.LetzterReport.Replace("Reports/", "")

        chkDruckDatum.Checked = mysettings.crxDruckdatum

        txtDatenbank.Text = mysettings.LetzteDatenbank
        txtExpoPfad.Text = mysettings.Directory

        chkAnonymisieren.Checked = mysettings.Anonymisieren
        chkAufteilenMandant.Checked = mysettings.AufteilenMandant
        chkUmlaute.Checked = mysettings.Umlaute

        mysettings = Nothing

        If Not IsNumeric(txtAnzJahre.Text) OrElse CDbl(txtAnzJahre.Text) < 0.0 Then
            txtAnzJahre.Text = getSysPar("AnzTeilwertZeilen", "5")
        End If

        If Not IsNumeric(txtAnzJahre.Text) OrElse CDbl(txtAnzJahre.Text) < 0.0 Then
            txtAnzJahre.Text = 5
        End If

    End Sub

    ''' <summary>
    ''' Copies control values into My.Settings without calling Save, so they reach disk only when
    ''' Save runs, as in FormClosing. Blank database or folder boxes keep the previously stored
    ''' paths. The report name gets a Reports/ prefix that loadSettings removes.
    ''' </summary>
    Friend Sub saveSettings()
        Dim mysettings = My.Settings
        mysettings.anzTwZeilen = txtAnzJahre.Text
        mysettings.crxBeihilfe = chkBeihilfe.Checked
        mysettings.crxSeitenzahlen = cmbCRXSeitenzahl.Text
        mysettings.crxGetrennt = chkGetrennt.Checked
        mysettings.pdf = chkPDF.Checked
        mysettings.xls = chkXLS.Checked
        mysettings.crxDruckdatum = chkDruckDatum.Checked

        mysettings.Anonymisieren = chkAnonymisieren.Checked
        mysettings.LetzterReport = "Reports/" & cmbReports.Text.Trim()

        If txtDatenbank.Text.Trim <> "" Then
            mysettings.LetzteDatenbank = txtDatenbank.Text
        End If

        If txtExpoPfad.Text.Trim <> "" Then
            mysettings.Directory = txtExpoPfad.Text
        End If

        mysettings.meWidth = Me.Width
        mysettings.meHeight = Me.Height

        mysettings.AufteilenMandant = chkAufteilenMandant.Checked
        mysettings.Umlaute = chkUmlaute.Checked
        mysettings = Nothing
    End Sub


    ''' <summary>
    ''' Leaving the database box reopens the database and refreshes the Stichtag.
    ''' </summary>
    Private Sub txtDatenbank_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDatenbank.Validating
        fillPnlStart()
    End Sub

    ''' <summary>
    ''' cmdOpen is enabled only while the box names an existing folder.
    ''' </summary>
    Private Sub txtExpoPfad_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtExpoPfad.TextChanged
        cmdOpen.Enabled = False

        If txtExpoPfad.Text <> "" Then
            If Directory.Exists(txtExpoPfad.Text) Then
                cmdOpen.Enabled = True
            End If
        End If

    End Sub

    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpen.Click
        ' Mono's shell execute cannot open a folder: off Windows the desktop's opener gets it.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            System.Diagnostics.Process.Start("xdg-open", """" & txtExpoPfad.Text & """")
        Else
            System.Diagnostics.Process.Start(txtExpoPfad.Text)
        End If
    End Sub

    ''' <summary>
    ''' Saves settings first unless Load is still running, then asks expoAss.getFilename for a name
    ''' built from the split type, selected report and Stichtag text. My.Settings.Aufteilen then
    ''' adds a suffix: 1 appends _1, 2 appends _A, and any other value leaves the name unchanged, so
    ''' Liste with value 2 shows Liste_A.
    ''' </summary>
    Private Sub buildFileName()
        If Not programIsStarting Then
            saveSettings()
        End If

        Dim bestTyp As String
        If chkAufteilenMandant.Checked Then
            bestTyp = "Mandant"
        Else
            bestTyp = ""
        End If

        lblFilename.Text = expoAss.getFilename(bestTyp, cmbReports.Text, txtBerechnungsstichtag.Text)

        Select Case My.Settings.Aufteilen

            Case 0
                'Keine Aufteilung

            Case 1
                'Anhang durchnummerieren
                lblFilename.Text = lblFilename.Text & "_1"

            Case 2
                'Anhang A
                lblFilename.Text = lblFilename.Text & "_A"


        End Select


    End Sub

    ''' <summary>
    ''' chkUmlaute shares this handler; the saveSettings call inside buildFileName stores its new
    ''' state before the name is rebuilt.
    ''' </summary>
    Private Sub chkAufteilenMandant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAufteilenMandant.CheckedChanged, chkUmlaute.CheckedChanged
        buildFileName()
    End Sub

    Private Sub cmbReports_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReports.SelectedValueChanged
        buildFileName()
    End Sub

    Private Sub txtBerechnungsstichtag_TextChanged(sender As Object, e As EventArgs) Handles txtBerechnungsstichtag.TextChanged
        buildFileName()
    End Sub

    ''' <summary>
    ''' Accepts the licence with flag 2 and hides the panel on success. Whatever the outcome,
    ''' Finally re-enables both buttons, and the lines after the Try set glob_break and call
    ''' screenwait(False), ending the wait started inside the If.
    ''' </summary>
    Private Sub btnLicenceOk_Click(sender As Object, e As EventArgs) Handles btnLicenceOk.Click
        Try
            ' validation
            If checkLicenceEingabe(txtLicence, txtBenutzerName, txtBenutzerFirma, "HPR Export", 2) Then

                GlobalVars.glob_break = False

                screenwait(True)
                btnLicenceCancel.Enabled = False
                btnLicenceOk.Enabled = False


                hideLizenz()

            End If

        Catch ex As Exception

        Finally
            btnLicenceCancel.Enabled = True
            btnLicenceOk.Enabled = True
        End Try

        GlobalVars.glob_break = True

        screenwait(False)

    End Sub

    Private Sub hideLizenz()


        pnlLizenz.Visible = False
        cmdStart.Enabled = True

    End Sub


    ''' <summary>
    ''' An empty licence sets exportlizenzeingabecancelled, so FormClosing skips saving; other exits
    ''' still save. Application.Exit returns to this handler, so the Select below runs in either
    ''' case. Only ok hides the panel; demo and every failure reach an Application.Exit.
    ''' </summary>
    Private Sub btnLicenceCancel_Click(sender As Object, e As EventArgs) Handles btnLicenceCancel.Click
        If txtLicence.Text.Trim = "" Then
            GlobalVars.exportlizenzeingabecancelled = True
            Application.Exit()
        End If

        Select Case doCheckLicence(txtLicence.Text.Trim, Baustein.globBaustein)
            Case licenceState.abgelaufen, licenceState.ungültig, licenceState.falscherBaustein
                Application.Exit()

            Case licenceState.ok
                hideLizenz()
                Exit Sub
        End Select

        'Programm Exit
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Fills the panel from Settings, docks it over the whole form and disables cmdStart until
    ''' hideLizenz enables it again.
    ''' </summary>
    Private Sub showLizenz()

        txtBenutzerFirma.Text = Settings.firma
        txtBenutzerName.Text = Settings.registrierterBenutzerName

        pnlLizenz.Visible = True
        pnlLizenz.BringToFront()
        pnlLizenz.Dock = DockStyle.Fill
        pnlLicence.Visible = True

        cmdStart.Enabled = False

        txtLicence.Text = Settings.licenceString


    End Sub


    ''' <summary>
    ''' Maps the stored licence's state to the screen: ok hides pnlLicence, while expired,
    ''' wrong-module and invalid states show the licence panel with a message. For ungültig the
    ''' message is set only when txtLicence already has text, so a first start shows the panel
    ''' without it. Finally appends the version to Baustein.header and the window title, marking
    ''' demo licences.
    ''' </summary>
    Private Function buildStartScreen() As Boolean

        Try
            pnlMain.Dock = DockStyle.Fill


            Dim currentState As licenceState = doCheckLicence(Settings.licenceString, Baustein.globBaustein)
            Select Case currentState
                Case licenceState.abgelaufen

                    lblLicenceDescription.ForeColor = Color.Red
                    lblLicenceDescription.Text = "Ihre Demolizenz ist abgelaufen." & vbNewLine & "Bitte setzen Sie sich mit uns in Verbindung um eine Folgelizenz zu erhalten."


                    showLizenz()
                Case licenceState.ok

                    pnlLicence.Visible = False


                Case licenceState.falscherBaustein

                    lblLicenceDescription.Text = "Diese Lizenz ist nicht gültig."
                    showLizenz()
                Case licenceState.ungültig
                    If txtLicence.Text.Length > 0 Then
                        lblLicenceDescription.Text = "Diese Lizenz ist nicht gültig."
                    End If
                    showLizenz()


            End Select

            If Not sqlServer.hasGlobSQLServer() Then

            End If

        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
            If GlobalVars.isDemoLizenz Then
                mnuLizenz.ForeColor = Color.Blue
                Baustein.header = Baustein.header & " - DEMOVERSION - " & String.Format(
                    "Version {0}", My.Application.Info.Version.ToString)
            Else
                Baustein.header = Baustein.header & "  " & String.Format(
                    "Version {0}", My.Application.Info.Version.ToString)
                mnuLizenz.ForeColor = mnuProgramm.ForeColor
            End If
            Me.Text = Baustein.header
        End Try

    End Function


    Private Sub mnuBeenden_Click(ByVal sender As Object,
      ByVal e As EventArgs) Handles mnuBeenden.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reopens the licence panel so a new licence can be entered while the program runs.
    ''' </summary>
    Private Sub mnuLizenz_Click(ByVal sender As Object,
      ByVal e As EventArgs) Handles mnuLizenz.Click
        showLizenz()
    End Sub

End Class
