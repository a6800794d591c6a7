' Loads the report-selection form and builds the data that a Crystal report is bound to. init
' fills the category, report and interest-share lists and stores the person IDs and the person
' dataset in form fields. listenDruck hands the chosen report to showReport, and fillMDS picks
' between the print-server loader and fillAccessDataset. fillAccessDataset reads the table names
' used by the report and its subreports and queries only those tables, filtered for the whole
' stock, for a set of Mandant IDs or for the selected persons. nurIds reduces every ID list to
' plain numbers before it goes into SQL, and the shared connection is closed when loading ends.
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Friend Class frmCrystalRpSmall
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that event handlers elsewhere in the class can attach to these
    ''' controls with Handles clauses.
    ''' </summary>
    Private WithEvents cmbReports As System.Windows.Forms.ComboBox
    Private WithEvents cmbKategorie As System.Windows.Forms.ComboBox
    Private WithEvents cmdVorschau As System.Windows.Forms.Button
    Private WithEvents cmdArchive As System.Windows.Forms.Button
    Private WithEvents chkGetrennt As System.Windows.Forms.CheckBox
    Private WithEvents chkDruckDatum As System.Windows.Forms.CheckBox
    Private WithEvents status As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents cmbCRXSeitenzahl As System.Windows.Forms.ComboBox
    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents rptViewer As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Private WithEvents chkBarwerte As System.Windows.Forms.CheckBox
    Private WithEvents chkBeihilfe As System.Windows.Forms.CheckBox
    Private WithEvents lblFilter1 As System.Windows.Forms.Label
    Private WithEvents txtFilter1 As System.Windows.Forms.TextBox
    Private WithEvents lblFilter2 As System.Windows.Forms.Label
    Private WithEvents txtFilter2 As System.Windows.Forms.TextBox
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents pnlFilter As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents chkJeMandant As System.Windows.Forms.CheckBox
    Private WithEvents txtAnzJahre As System.Windows.Forms.TextBox
    Private WithEvents cmbZinsanteil As System.Windows.Forms.ComboBox
    Private WithEvents lblVarianteAbzinsung As System.Windows.Forms.Label
    Private WithEvents cmdDeckblatt As System.Windows.Forms.Button
    Private WithEvents cmbDeckblatt As System.Windows.Forms.ComboBox
    Private WithEvents tabCrx As System.Windows.Forms.TabControl
    Private WithEvents TabPage1 As System.Windows.Forms.TabPage
    Private WithEvents TabPage2 As System.Windows.Forms.TabPage

    ' aus frmcrystalRpMw.vb
    Friend Sub init(ByVal selPersonenIds As String, _
                   ByVal Kategorie As String, _
                   ByVal StichTag As Date, _
                   ByVal mdsPersonen As clsMultiDS, _
                   ByVal zus1 As String, _
                   ByVal zus2 As String, _
                   ByVal tabNr As Integer _
                )
        Dim ZAAndruck As String
        ' Stored on the form so later calls can use the starting category after init returns.
        Me.kategorie = Kategorie

        tabCrx.SelectedIndex = tabNr ' Pers(0), Mand(1), Bestand(2)
        ' A semicolon-separated list of person IDs, which fillAccessDataset later cleans with
        ' nurIds.
        personenIDs = selPersonenIds
        Select Case Kategorie
            ' A dirty or new person can only be printed as a single person, so Person is added to
            ' the existing items and selected.
            Case "DirtyPerson", "NewPerson"
                Me.cmbKategorie.Items.Add("Person")
                Me.cmbKategorie.Text = "Person"
            Case Else
                cmbKategorie.Items.Clear()
                cmbKategorie.Items.Add("Bestand")
                ' Mandant and Person are offered only when a recent Mandant is saved or a person
                ' is selected, and Bestand is always available.
                If My.Settings.LetzteMandanten.Length > 0 Then cmbKategorie.Items.Add("Mandant")
                If selPersonenIds.Length > 0 Then cmbKategorie.Items.Add("Person")
                Me.cmbKategorie.Text = Kategorie
        End Select

        ' Kept for fillAccessDataset, which reads the id of the first row of this dataset's Person
        ' table.
        Me.mdsPersonen = mdsPersonen
        ' Must run after cmbKategorie.Text is set, because fillCmbReports chooses the remembered
        ' report from that text.
        fillCmbReports(Kategorie)
        status.Text = ""
        Me.lblFilter1.Text = zus1
        Me.lblFilter2.Text = zus2
        cmbZinsanteil.Items.Clear()
        cmbZinsanteil.Items.Add("Nichts andrucken")
        Try
            ' Appending "" turns a Nothing result into an empty string, so IsNumeric fails and no
            ' Vorjahr entry is added.
            ZAAndruck = Settings.getSysPar("ZAErgebnis", "0") & ""
            If IsNumeric(ZAAndruck) Then
                ' Only a numeric, non-zero ZAErgebnis adds the Vorjahr variant. The list is
                ' therefore either "Nichts andrucken, Variante Abzinsung" or those two with
                ' "Variante Vorjahr" between them.
                If CDbl(ZAAndruck) <> 0 Then
                    cmbZinsanteil.Items.Add("Variante Vorjahr")
                End If
            End If
        Catch ex As Exception
        End Try
        ' Added outside the Try, so the Abzinsung variant is offered even when reading the system
        ' parameter throws.
        cmbZinsanteil.Items.Add("Variante Abzinsung")
    End Sub
    '          aus Baustein
    Private Function fillMDS(ByVal actMandant As String, ByRef reportDocument As ReportDocument, ByVal kategorie As String, _
                             mdsPersonen As clsMultiDS, ByVal isDSPrintServer As Boolean) As clsMultiDS
        ' The flag alone selects the loader, and both loaders take the same Mandant, report,
        ' category and person dataset.
        If isDSPrintServer Then
            Return fillPrintServerDataset(actMandant, reportDocument, kategorie, mdsPersonen)
        Else
            Return fillAccessDataset(actMandant, reportDocument, kategorie, mdsPersonen)
        End If
    End Function

    ''' <summary>
    ''' Keeps only the parts that parse as Long and rebuilds them as a comma list for SQL IN
    ''' clauses. For example, "12; abc;007;-3" gives "12,7,-3", and an empty or all-text input gives
    ''' "".
    ''' </summary>
    Private Shared Function nurIds(ByVal ids As String) As String
        Dim teile As New List(Of String)
        Dim zahl As Long
        For Each teil As String In ids.Split(";"c)
            If Long.TryParse(teil.Trim, zahl) Then teile.Add(zahl.ToString)
        Next
        Return Join(teile.ToArray, ",")
    End Function

    Private Function fillAccessDataset(ByVal actMandant As String, ByRef reportDocument As ReportDocument, _
                            ByVal kategorie As String, _
                            mdsPersonen As clsMultiDS) As clsMultiDS
        Dim mds As clsMultiDS = Nothing
        Dim PerVekSQL As String
        Dim where As String
        Dim reportTables As New Collection
        Dim t As Table
        Dim aktMID As Long
        Dim mdt As DataTable
        Dim pid As String
        Dim mid As String
        Dim SortF As String, zzjahre As String

        Try
            ' aktMID is the id of the first row of the passed Person table, and it only stays
            ' above -1 for the Person category. A Person table with no rows makes Rows(0) throw,
            ' which the outer handler reports before returning Nothing.
            If kategorie = "Person" Then
                If mdsPersonen Is Nothing Then
                    aktMID = -1
                Else
                    mdt = mdsPersonen.DataTable("Person")
                    If mdt Is Nothing Then
                        aktMID = -1
                    Else
                        aktMID = CLng(mdt.Rows(0).Item("id"))
                    End If
                End If
            Else
                aktMID = -1
            End If

            ' Table names are used as Collection keys. VB Collection keys compare without regard
            ' to case, so a check for "persanrgrv" also matches a report table named PersAnrGRV.
            For Each t In reportDocument.Database.Tables
                reportTables.Add(t.Name, t.Name)
            Next
            For Each subReport As ReportDocument In reportDocument.Subreports
                For Each t In subReport.Database.Tables
                    ' Adding an existing key to a Collection throws, so subreport tables that are
                    ' already listed are skipped.
                    If Not reportTables.Contains(t.Name) Then
                        reportTables.Add(t.Name, t.Name)
                    End If
                Next
            Next
            ' A report that uses Vektoren also gets PersVek loaded, unless it uses PersVek itself.
            If reportTables.Contains("Vektoren") AndAlso Not reportTables.Contains("PersVek") Then reportTables.Add("PersVek", "PersVek")
            ' The system parameter "N" sorts persons by PersNr, and any other value sorts them by
            ' Name.
            Select Case Settings.getSysPar("PersSort", "A")
                Case "N"
                    SortF = "PersNr"
                Case Else
                    SortF = "Name"
            End Select

            Select Case kategorie
                Case "Bestand"
                    ' The whole stock: every Mandant and every person are loaded, and each
                    ' optional table is loaded only when the report uses it.
                    mds = New clsMultiDS("Select * from Mandant order by Mitglied,MandantName", "Mandant", GlobalVars.hpr5Conn, False, Nothing, True)
                    mds.Add("Select * from Person order by " & SortF, "Person", False, Nothing, True)
                    mds.Add("Select * from PersDyn", "PersDyn", False, Nothing, True)
                    'Optimierung
                    'Prüfen, ob PersTW für RV-Daten benötigt wird
                    If reportTables.Contains("PersTW") Then
                        zzjahre = Settings.getSysPar("AnzTeilwertZeilen", "5")
                        ' zzjahre is placed into the SQL as text. Only rows with bwg>0 are kept
                        ' whose Stichtag is on or after the person's ergstichtag and whose year is
                        ' below that year plus zzjahre. For an ergstichtag in year Y and a value
                        ' of 5, the years Y to Y+4 remain.
                        mds.Add("Select * from PersTW tw where bwg>0 and ( year(Stichtag)< " & zzjahre & " + year((Select ergstichtag from perserg where perserg.PersId = tw.persid))) " _
                                & "and ( stichtag >= (Select ergstichtag from perserg where perserg.PersId = tw.persid)) order BY Stichtag", "PersTW", False, Nothing, True)
                    End If
                    If reportTables.Contains("PersErg") Then mds.Add("Select * from PersErg", "PersErg", False, Nothing, True)
                    If reportTables.Contains("PersErg2") Then mds.Add("Select * from PersErg2", "PersErg2", False, Nothing, True)
                    If reportTables.Contains("PersVek") Then mds.Add("Select * from PersVek order by VektorArt,Jahr ", "PersVek", False, Nothing, True)
                    If reportTables.Contains("PersTZ") Then mds.Add("Select * from PersTZ order by jahr", "PersTZ", False, Nothing, True)
                    If reportTables.Contains("persergzinsen") Then mds.Add("Select * from PersErgZinsen order by jahr", "Persergzinsen", False, Nothing, True)
                    If reportTables.Contains("PersJub") Then mds.Add("Select * from PersJub order by jahr", "PersJub", False, Nothing, True)
                    ' A failed persanrgrv query is ignored, so the report still gets the other
                    ' tables.
                    Try
                        If reportTables.Contains("persanrgrv") Then mds.Add("Select * from persanrgrv", "persanrgrv", False, Nothing, True)
                    Catch ex As Exception
                    End Try
                    ' An empty filter makes the Vektoren query further down cover every person.
                    where = ""
                Case "Mandant"
                    ' Every Mandant-based query filters through this cleaned ID list, directly or
                    ' through the person ids of those Mandants.
                    mid = nurIds(actMandant)
                    mds = New clsMultiDS("Select * from Mandant where id in (" & mid & ") order by Mitglied,MandantName", "Mandant", GlobalVars.hpr5Conn, False, Nothing, True)
                    mds.Add("Select * from Person where mid in (" & mid & ") order by " & SortF, "Person", False, Nothing, True)
                    mds.Add("Select * from PersDyn where persid in( select id from person where mid in (" & mid & "))", "PersDyn", False, Nothing, True)
                    'Optimierung
                    'Prüfen, ob PersTW für RV-Daten benötigt wird
                    If reportTables.Contains("PersTW") Then
                        Debug.Print(" in Mandant FillAccessDataSet in if PErsTw")
                        zzjahre = Settings.getSysPar("AnzTeilwertZeilen", "5")
                        mds.Add("Select * from PersTW tw where bwg>0 and ( year(Stichtag)< " & zzjahre & " + year((Select ergstichtag from perserg where perserg.PersId = tw.persid))) " _
                                & "and ( stichtag >= (Select ergstichtag from perserg where perserg.PersId = tw.persid)) order BY Stichtag", "PersTW", False, Nothing, True)
                    End If
                    If reportTables.Contains("PersErg") Then mds.Add("Select * from PersErg where persid in(select id from person where mid in (" & mid & "))", "PersErg", False, Nothing, True)
                    If reportTables.Contains("PersErg2") Then mds.Add("Select * from PersErg2 where persid in(select id from person where mid in (" & mid & "))", "PersErg2", False, Nothing, True)
                    If reportTables.Contains("PersVek") Then mds.Add("Select * from PersVek where persid in(select id from person where mid in (" & mid & ")) order by VektorArt,Jahr ", "PersVek", False, Nothing, True)
                    If reportTables.Contains("PersTZ") Then mds.Add("Select * from PersTZ where persid in(select id from person where mid in (" & mid & ") ) order by jahr", "PersTZ", False, Nothing, True)
                    If reportTables.Contains("persergzinsen") Then mds.Add("Select * from PersErgZinsen where persid in (SELECT id from person where mid in (" & mid & ")) order by jahr", "Persergzinsen", False, Nothing, True)
                    If reportTables.Contains("PersJub") Then mds.Add("Select * from PersJub where persid in( select id from person where mid in (" & mid & ") ) order by jahr", "PersJub", False, Nothing, True)
                    Try
                        If reportTables.Contains("persanrgrv") Then mds.Add("Select * from persanrgrv where persid in( select id from person where mid in (" & mid & "))", "persanrgrv", False, Nothing, True)
                    Catch ex As Exception
                    End Try
                    ' The same person filter feeds the Vektoren query, so its rows match the
                    ' persons loaded above.
                    where = "where persid in( select id from person where mid in (" & mid & "))"
                Case "Person"
                    pid = nurIds(personenIDs)
                    ' With more than one person selected, there is no single current person, so
                    ' aktMID is reset.
                    If pid.IndexOf(",") > -1 Then
                        aktMID = -1
                    End If
                    ' "-1" keeps "in (...)" syntactically valid when no usable ID remains.
                    If pid.Length = 0 Then pid = "-1"

                    ' PersonenId muß noch eingeschränkt werden.
                    If Not Baustein.berechtigungSpeichern Then
                        ' Without berechtigungSpeichern, the filter is narrowed to the single
                        ' aktMID, which is either the first person in the passed dataset or -1.
                        pid = aktMID
                        aktMID = -1
                    End If
                    Try
                        ' The 1=2 condition returns no rows, so these tables carry only their
                        ' column layout. Person data in this category comes only through the
                        ' Vektoren query and the Mandant query.
                        mds = New clsMultiDS("Select * from Person where 1=2 order by " & SortF, "Person", GlobalVars.hpr5Conn, False, Nothing, True)
                        mds.Add("Select * from PersDyn where 1=2", "PersDyn", False, Nothing, True)
                        If reportTables.Contains("PersTW") Then
                            mds.Add("Select * from PersTW where 1=2", "PersTW", False, Nothing, True)
                        End If
                        If reportTables.Contains("PersErg") Then mds.Add("Select * from PersErg where 1=2", "PersErg", False, Nothing, True)
                        If reportTables.Contains("PersErg2") Then mds.Add("Select * from PersErg2 where 1=2", "PersErg2", False, Nothing, True)
                        If reportTables.Contains("PersVek") Then mds.Add("Select * from PersVek where 1=2", "PersVek", False, Nothing, True)
                        If reportTables.Contains("PersTZ") Then mds.Add("Select * from PersTZ where 1=2", "PersTZ", False, Nothing, True)
                        If reportTables.Contains("Mandant") Then
                            mid = nurIds(actMandant)
                            ' Only the identifying Mandant columns are loaded, for the Mandant IDs
                            ' passed in actMandant.
                            mds.Add("Select id,MandantName,mitglied,Orgeinheit from Mandant where id in (" & mid & ") order by Mitglied,MandantName", "Mandant", False, Nothing, True)
                        End If
                        If reportTables.Contains("persergzinsen") Then mds.Add("Select * from PersErgZinsen where 1=2", "Persergzinsen", False, Nothing, True)
                        If reportTables.Contains("PersJub") Then mds.Add("Select * from PersJub where 1=2", "PersJub", False, Nothing, True)
                        If reportTables.Contains("Prognose") Then mds.Add("Select * from Prognose where 1=2", "Prognose", False, Nothing, True)
                        Try
                            If reportTables.Contains("PersAnrGRV") Then mds.Add("Select * from PersAnrGRV where 1=2", "PersAnrGRV", False, Nothing, True)
                        Catch ex As Exception
                        End Try

                        ' This person filter is used only by the Vektoren query below.
                        where = " where persid in (" & pid & ")"

                    Catch exep As Exception
                        ' mds is still Nothing if the first query failed, so only a later failure
                        ' can name the table it was loading.
                        If mds Is Nothing Then
                            MsgBox("Fehler in Zeile 236: " & exep.Message, MsgBoxStyle.Exclamation, Baustein.header)
                        Else
                            MsgBox("Fehler in Zeile 236: " & exep.Message & vbCrLf & "Tabelle: " & mds.tableName, MsgBoxStyle.Exclamation, Baustein.header)
                        End If
                        Return Nothing
                    End Try
                Case Else
                    Return Nothing
            End Select

            Try
                If reportTables.Contains("Vektoren") Then

                    ' Pivots PersVek so that there is one row per distinct persid and Jahr, with
                    ' columns Ar, Arh, Ir, Irh, Hr and Sg taken from the rows of the matching
                    ' VektorArt. Left joins leave a column Null when that type is missing. For
                    ' example, persid 7, Jahr 3 with only Ar 1.5 and Sg 2 gives one row with Ar
                    ' 1.5, Sg 2 and the other four columns Null.
                    PerVekSQL = "select i5.*, sg.wert as Sg " _
                                        & "from (select i4.*, hr.wert as Hr " _
                                        & "from (select i3.*, irh.wert as Irh " _
                                        & "from (select i2.*, ir.wert as Ir " _
                                        & "from (select i1.*, arh.wert as Arh " _
                                        & "from (select l.*, ar.wert as Ar " _
                                        & "from (select distinct persid,Jahr from persvek " & where & ") as l " _
                                        & "left outer join persvek as ar " _
                                        & "on (ar.persid = l.persid and ar.jahr = l.jahr and ar.vektorart = 'Ar') " _
                                        & ") i1 " _
                                        & "left outer join persvek as arh on (arh.persid = i1.persid and arh.jahr = i1.jahr and arh.vektorart = 'Arh') " _
                                        & ") i2 " _
                                        & "left outer join persvek as ir on (ir.persid = i2.persid and ir.jahr = i2.jahr and ir.vektorart = 'Ir') " _
                                        & ") i3 " _
                                        & "left outer join persvek as irh on (irh.persid = i3.persid and irh.jahr = i3.jahr and irh.vektorart = 'Irh') " _
                                        & ") as i4 " _
                                        & "left outer join persvek as hr on ( hr.persid = i4.persid and hr.jahr = i4.jahr and hr.vektorart = 'Hr') " _
                                        & ") as i5 " _
                                        & "left outer join persvek as sg on ( sg.persid = i5.persid and sg.jahr = i5.jahr and sg.vektorart = 'Sg') "
                    mds.Add(PerVekSQL, "Vektoren", False, Nothing, False)
                End If
            Catch ex As Exception
                MsgBox("Fehler in Zeile 325: " & ex.Message, MsgBoxStyle.Exclamation, Baustein.header)
                Return Nothing
            End Try
            If aktMID > -1 Then
            End If
            Return mds
        Catch e As Exception
            MsgBox("Fehler in Zeile 490: " & e.Message & vbCrLf & e.StackTrace, MsgBoxStyle.Exclamation, Baustein.header)
        Finally
            ' Runs on every exit, including the early Return Nothing paths and the outer Catch, so
            ' the shared connection is closed whether loading succeeded or not.
            If Not GlobalVars.hpr5Conn.isClosed Then GlobalVars.hpr5Conn.CloseConn()
        End Try

        ' Reached only after the outer Catch has shown its message.
        Return Nothing
    End Function

    Private Sub listenDruck(ByVal kategorie As String, ByVal mdsPersonen As clsMultiDS, ByVal mandanten As String)

        ' The wait cursor is reset after the Try, so it returns to default even when showReport
        ' throws.
        Cursor = Cursors.WaitCursor
        Try
            ' An empty report name does nothing, so no report is shown.
            If cmbReports.Text.Length > 0 Then
                showReport(cmbReports.Text, kategorie, mdsPersonen, mandanten)
            End If
        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, Baustein.header)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub fillCmbReports(ByVal kategorie As String)
        Dim letzterReport As String = ""
        ' Remembered before the list is cleared, so the previous choice can be restored if the new
        ' category still offers it.
        Dim aktuellerReport = cmbReports.Text

        ' The report list depends on the category argument, while the remembered report below
        ' depends on cmbKategorie.Text.
        Dim col As Collection = ReportDesc.getReports(kategorie)
        cmbReports.Items.Clear()
        Dim col1 As IEnumerator = col.GetEnumerator
        col1.Reset()
        While col1.MoveNext
            Try
                cmbReports.Items.Add(col1.Current)
            Catch ex As Exception
                ' A failed entry is reported and skipped, and the remaining reports are still
                ' added.
                MsgBox("Fehler beim Hinzufügen von " & col1.Current)
            End Try


        End While
        Try
            If cmbReports.Items.Count > 0 Then
                ' Each category has its own saved last report, and an unknown category leaves
                ' letzterReport empty.
                Select Case cmbKategorie.Text
                    Case "Mandant"
                        letzterReport = My.Settings.LetzterReportM
                    Case "Person"
                        letzterReport = My.Settings.LetzterReportP
                    Case "Bestand"
                        If letzterReport = "" Then letzterReport = My.Settings.LetzterReport
                End Select
                ' The saved name "Ergebnis reduziert" is mapped to "Ergebnis" before the lookup.
                If letzterReport = "Ergebnis reduziert" Then letzterReport = "Ergebnis"
                ' Selection order is the saved report, then the previous selection, then the first
                ' entry.
                If col.Contains(letzterReport) Then
                    cmbReports.Text = letzterReport
                ElseIf col.Contains(aktuellerReport) Then
                    cmbReports.Text = aktuellerReport
                Else
                    cmbReports.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
