' Keeps a cached collection of report descriptions (file name, title, active flag, level,
' headline, visibility, subject) for the Crystal Reports files under crx_lib, and answers lookups
' on it. Each getter first loads the cache through readReportDesc if it is Nothing. That routine
' rebuilds the list from the semicolon-and-pipe string in My.Settings.ReportsDesc, keeps only
' entries whose .rpt file exists, and derives visibility from the global option flags. It also
' describes files not yet listed by reading their summary info, then writes the result back
' through saveReportDesc. getReports, getReportFileFromTitle and getHeadline then translate
' between levels, titles, file paths and headlines using that one shared collection.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports System.Data.OleDb
Imports IO = System.IO

Module ReportDesc
    ''' <summary>
    ''' Read only by resName, which maps it to a fixed report file name.
    ''' </summary>
    Friend repName As String

    ''' <summary>
    ''' Nothing means not loaded yet. After a load it holds entries in this order: stored records,
    ''' then the synthetic Ergebnis entry, then newly discovered files; lookups returning the first
    ''' match depend on this order.
    ''' </summary>
    Friend colReports As Collection = Nothing

    ''' <summary>
    ''' Replaces the whole cache and persists it at once, so the settings string mirrors what the
    ''' caller set.
    ''' </summary>
    Friend Sub setColReports(ByVal newColReports As Collection)
        colReports = newColReports
        saveReportDesc()
    End Sub

    ''' <summary>
    ''' Returns the titles of active, visible reports offered for a level, each used as its own key;
    ''' the Contains checks are needed because the Collection rejects duplicate keys.
    ''' </summary>
    Friend Function getReports(ByVal ebene As String) As Collection
        Dim retCol As New Collection
        If colReports Is Nothing Then
            readReportDesc(GlobalVars.reportsDirName)
        End If

        'ebene bei Person ggf anpassen
        'dirtyperson ist eine personen die berechnet werden kann, aber keine anwartschaft hat
        If ebene = "DirtyPerson" Or ebene = "NewPerson" Then
            ' Both person variants share the Person report list.
            ebene = "Person"
        End If
        'Standardbericht für den Bestand
        If ebene = "" Then
            ebene = "Bestand"
        End If

        ' With a non-Access hpr5 connection the list is built by exact level match instead of the
        ' ordered comparison below, and it is returned without the extra Ergebnis entry.
        If Not (GlobalVars.hpr5Conn Is Nothing) Then
            'hpr5: richtet sich nach dem subject
            'bestand: alles
            'mandant: alles bis auf berechnung, es wird der min subject genommen
            'person:  Teilwertentwicklung je Person oder beihilfe
            'calculation nur bei Personenberechnung
            If GlobalVars.hpr5Conn.server <> HPRDB.serverTyp.ACCESS Then

                Dim i, count As Integer
                Dim reports As reportsDesc
                For i = 1 To colReports.Count
                    reports = colReports(i)
                    If reports.aktiv Then
                        Select Case ebene
                            ' Bestand and Mandant get every active visible report regardless of
                            ' its own level, Server ones included.
                            Case "Bestand", "Mandant"  'Bestand
                                If Not retCol.Contains(reports.Beschreibung) Then
                                    If reports.visible Then retCol.Add(reports.Beschreibung, reports.Beschreibung)
                                End If
                            Case Else 'mandant und person
                                ' Only exact level matches here, so for Person a report stored
                                ' with level Bestand is not offered.
                                If reports.ebene = ebene Then
                                    If Not retCol.Contains(reports.Beschreibung) Then
                                        If reports.visible Then retCol.Add(reports.Beschreibung, reports.Beschreibung)
                                    End If
                                End If
                        End Select
                    End If
                Next
                Return retCol
            End If
        End If

        Dim j As Integer, r As reportsDesc
        For j = 1 To colReports.Count
            r = colReports(j)
            ' The >= is a string comparison, so levels rank alphabetically as Bestand < Mandant <
            ' Person. For Mandant, a Person report passes ('P' > 'M') and a Bestand report fails;
            ' for Bestand all three pass. Server reports are excluded on this path.
            If r.aktiv AndAlso r.ebene <> "Server" AndAlso r.ebene >= ebene AndAlso Not retCol.Contains(r.Beschreibung) Then
                If r.visible Then retCol.Add(r.Beschreibung, r.Beschreibung)
            End If
        Next

        ' Ergebnis is offered here even when no stored entry carries that title;
        ' getReportFileFromTitle falls back to HPR503.rpt for it.
        If Not GlobalVars.glob_NurAtz Then
            If Not retCol.Contains("Ergebnis") Then retCol.Add("Ergebnis", "Ergebnis")
        End If
        Return retCol
    End Function

    ''' <summary>
    ''' Writes one inventory line per .rpt in crx_lib\reports to a fixed text file: file name, then
    ''' title, keywords and parameter names separated by ';'. The reportsDesc built here only feeds
    ''' that line and is never added to colReports. Any exception ends the listing silently, leaving
    ''' a partial file.
    ''' </summary>
    Private Sub readReportDesc4Doku()
        Dim strdir As String, rptDoc As ReportDocument, repDesc As reportsDesc, lastSlash As Integer
        Dim pFields As ParameterField

        rptDoc = New ReportDocument
        Try
            ' The old file is deleted first because the writer below opens in append mode.
            If Dir("C:\HPRReportsInventar.txt") <> "" Then
                Kill("C:\HPRReportsInventar.txt")
            End If
            Using writer As New IO.StreamWriter("C:\HPRReportsInventar.txt", True, System.Text.Encoding.Default)
                '    HPR502, "Gruppe IV.D - Gutachtensumme" ind, 1, Gutachten , 0, 0
                strdir = Dir(GlobalVars.crx_lib & "\reports\*.rpt")
                Do Until strdir = ""
                    writer.Write(strdir & ": ")

                    ' One ReportDocument is reused: each iteration loads a file and closes it
                    ' before Dir() moves to the next match.
                    rptDoc.Load(GlobalVars.crx_lib & "\reports\" & strdir)
                    writer.Write(vbTab)
                    ' Files without a title get only their name on the line.
                    If Not (rptDoc.SummaryInfo.ReportTitle Is Nothing) AndAlso rptDoc.SummaryInfo.ReportTitle.Length > 0 Then
                        repDesc = New reportsDesc
                        lastSlash = strdir.LastIndexOf("\")
                        If lastSlash > -1 Then
                            repDesc.fileName = strdir.Substring(lastSlash + 1)
                        Else
                            repDesc.fileName = strdir
                        End If
                        repDesc.aktiv = True
                        repDesc.ebene = rptDoc.SummaryInfo.KeywordsInReport
                        repDesc.Beschreibung = rptDoc.SummaryInfo.ReportTitle
                        writer.Write(repDesc.Beschreibung & " - ")
                        writer.Write(repDesc.ebene & " - ")
                        writer.Write(vbTab)

                        If rptDoc.ParameterFields.Count > 0 Then
                            For Each pFields In rptDoc.ParameterFields
                                writer.Write(pFields.ParameterFieldName & ";")
                            Next
                        End If
                    End If

                    writer.WriteLine("")
                    rptDoc.Close()
                    strdir = Dir()
                Loop
                writer.Close()
            End Using
        Catch ex As Exception

        End Try
        rptDoc.Dispose()
    End Sub

    ''' <summary>
    ''' Emptying the stored string makes readReportDesc find no configured records. The cache is
    ''' then rebuilt purely from the files present: the synthetic Ergebnis entry plus every
    ''' discovered report, with visibility taken from the subject rules rather than any previously
    ''' stored choice.
    ''' </summary>
    Friend Sub reloadReports()
        My.Settings.ReportsDesc = ""
        readReportDesc(GlobalVars.reportsDirName)
    End Sub

    ''' <summary>
    ''' One report entry; its fields correspond to the seven pipe-separated fields written by
    ''' saveReportDesc and read back by readReportDesc.
    ''' </summary>
    Friend Class reportsDesc
        Friend fileName As String
        Friend Beschreibung As String
        Friend aktiv As Boolean
        Friend ebene As String
        Friend headLine As String = ""
        ''' <summary>
        ''' Only visible entries are listed by getReports and matched by title in
        ''' getReportFileFromTitle outside the Gutachten case.
        ''' </summary>
        Friend visible As Boolean
        Friend subject As String
    End Class

    ''' <summary>
    ''' Rebuilds colReports from scratch. If the directory is missing it stops early with an empty
    ''' collection rather than Nothing, so later getters do not retry the load.
    ''' </summary>
    Private Sub readReportDesc(Optional ByVal path As String = "reports")


        Dim reportFile As String, hasHPR503 As Boolean, i As Integer, pathLength As Integer

        Dim repDesc As reportsDesc, foundIdx As Integer
        Dim lastSlash As Integer
        Dim felder() As String
        Dim availReportsList As String
        Dim rptDoc As ReportDocument = New ReportDocument
        ' Files in this list are never added by the discovery loop; hpr503.rpt is instead covered
        ' by the synthetic Ergebnis entry.
        availReportsList = "hpr503.rpt;gutatext0.rpt;gutatext1.rpt;"
        hasHPR503 = False
        colReports = New Collection

        If Not IO.Directory.Exists(GlobalVars.crx_lib & "\" & path) Then
            Exit Sub
        End If

        exportBaustein.globFrmBestand.StatusStripInfo.Text = "Lade Drucklisten..."
        Dim dateien() As String = IO.Directory.GetFiles(GlobalVars.crx_lib & "\" & path, "*.rpt")
        ' Directory prefix length including the trailing backslash, used to cut each full path
        ' from GetFiles down to its file name.
        pathLength = (GlobalVars.crx_lib & "\" & path & "\").Length

        Try

            ' The trailing ';' written by saveReportDesc and an empty setting both yield empty
            ' records, which the length test below skips.
            Dim reportsConfig() As String = My.Settings.ReportsDesc.Split(";")

            For i = 0 To reportsConfig.Length - 1
                Application.DoEvents()
                repDesc = New reportsDesc

                If reportsConfig(i).Length > 5 Then
                    felder = reportsConfig(i).Split("|")
                    ' hasHPR503 is set before the file-existence check, so a stored record for a
                    ' missing hpr503.rpt still suppresses the synthetic entry.
                    If felder(0).ToLower = "hpr503.rpt" Then
                        hasHPR503 = True
                    End If
                    'ergebnis reduziert wird nicht mehr angezeigt
                    If felder(1).Equals("ergebnis reduziert", StringComparison.CurrentCultureIgnoreCase) Then
                        Continue For
                    End If

                    repDesc.fileName = felder(0)
                    ' When no file matches, the loop leaves foundIdx equal to dateien.Length, and
                    ' the test below drops the record. The comparison uses the full path and
                    ' ignores case.
                    For foundIdx = 0 To dateien.Length - 1
                        'Wenn mandantenspezifische Berichte auffindbar sind
                        If String.Compare(GlobalVars.crx_lib & "\" & path & "\" & repDesc.fileName, dateien(foundIdx), True) = 0 Then
                            Exit For
                        End If
                    Next
                    If foundIdx < dateien.Length Then
                        repDesc.Beschreibung = felder(1)
                        ' CBool parses the True/False text that saveReportDesc wrote for Boolean
                        ' values.
                        repDesc.aktiv = CBool(felder(2))
                        repDesc.ebene = felder(3)
                        If felder.Length > 4 Then
                            Try
                                repDesc.headLine = felder(4)
                            Catch ex As Exception

                            End Try
                        End If
                        ' Field 5 (visible) is read only in the Case Else branch. For the file
                        ' names listed below, stored visibility is ignored and recomputed from the
                        ' current global flags on every load.
                        If felder.Length > 6 Then repDesc.subject = felder(6)
                        ''Reports in den Reportsdesc reinholen und hier festlegen
                        Select Case repDesc.fileName.ToUpper()
                            Case "HPR501.RPT"
                                'Übersicht mit berechneten Zinsanteil
                                repDesc.visible = True
                            Case "HPR502.RPT", "HPR502E.RPT", "HPR503.RPT", "HPR504.RPT", "HPR505.RPT", "HPR506.RPT", "HPR508.RPT"
                                'HPR502.RPT, HPR502E.RPT, HPR503.RPT, HPR504.RPT, HPR505.RPT, HPR506.RPT, HPR508.RPT     Übersicht
                                repDesc.visible = Not (GlobalVars.glob_NurAtz Or GlobalVars.glob_NurJubi)
                            Case "HPR509.RPT" 'Teilwertentwicklung getrennt
                                repDesc.visible = False
                            Case "HPR510.RPT" 'Jahressteigerung
                                repDesc.visible = Not (GlobalVars.glob_NurAtz Or GlobalVars.glob_NurJubi)
                            Case "HPR511.RPT" 'Teilwertentwicklung je Person
                                repDesc.visible = GlobalVars.glob_beih
                            Case "HPR512.RPT" 'Teilwertentwicklung on HQ
                                repDesc.visible = GlobalVars.glob_atz
                            Case "HPR513.RPT" 'Neubewertung - Jahressteigerung
                                repDesc.visible = Not (GlobalVars.glob_NurAtz Or GlobalVars.glob_NurJubi)
                            Case "HPR514.RPT" 'Gutachten
                                repDesc.visible = GlobalVars.option_gutachten
                            Case "HPR515.RPT" 'Beschäftigte IV.D
                                repDesc.visible = GlobalVars.glob_beih
                            Case "HPR516.RPT" 'Beschäftigte IV.C
                                repDesc.visible = GlobalVars.glob_atz
                            Case "HPR517.RPT" 'Neubewertung Jahresstg. nach HQ
                                repDesc.visible = Not (GlobalVars.glob_NurAtz Or GlobalVars.glob_NurJubi)
                            Case "HPR518.RPT" 'Minderung Aktiver gg Jr. Vorjr.
                                repDesc.visible = False
                            Case "HPR519.RPT" 'Arbeitsplatz
                                repDesc.visible = GlobalVars.glob_beih
                            Case "HPR520.RPT", "HPR521.RPT" 'Arbeitsplatz          Jubilaeum
                                repDesc.visible = GlobalVars.glob_Jubilaeum
                            Case "HPR5K02.RPT", "HPR5K03.RPT", "HPR502B.RPT", "HPR502EB.RPT", "HPR503B.RPT", "HPR504B.RPT", "HPR505B.RPT", "HPR506B.RPT", "HPR508B.RPT", "HPR509B.RPT", "HPR510B.RPT", "HPR511B.RPT", "HPR512B.RPT", "HPR513B.RPT", "HPR514B.RPT", "HPR515B.RPT", "HPR516B.RPT", "HPR517B.RPT", "HPR518B.RPT", "HPR519B.RPT", "HPR520B.RPT", "HPR521B.RPT", "HPR5K02B.RPT", "HPR5K03B.RPT" 'mit Beihilfe
                                repDesc.visible = False
                            Case "HPR522.RPT", "HPR523.RPT" 'Prognose
                                repDesc.visible = GlobalVars.glob_prognose
                            Case "HPR526.RPT", "HPR527.RPT" 'Prognose
                                repDesc.visible = False
                            Case "HPR5K11.RPT" 'Rückstellung BplusA
                                ' HPR5K11 is shown only when HPR514.rpt is absent from the same
                                ' directory, and then only with option_gutachten; Dir returns an
                                ' empty string for a missing file.
                                If Dir(GlobalVars.crx_lib & "\" & path & "\HPR514.rpt") = "" Then
                                    repDesc.visible = GlobalVars.option_gutachten
                                Else
                                    repDesc.visible = False
                                End If
                            Case "HPR525.RPT"
                                repDesc.visible = False
                            Case "TORLALIN1.RPT", "TORLALIN2.RPT", "TORLALIN3.RPT"
                                repDesc.visible = PrConst.TORLALINVersion Or GlobalVars.isEntwUmgebung
                                repDesc.Beschreibung = repDesc.Beschreibung.Replace("DHIK", "TORLALIN")
                            Case "HPR534.RPT", "HPR536.RPT"
                                repDesc.visible = False
                            Case "HPR539.RPT"
                                ' The title is rewritten on every load, so the stored title for
                                ' this file never survives.
                                repDesc.Beschreibung = If(Not GlobalVars.glob_beih, "Übersicht mit Zinsanteil PR", "Übersicht mit Zinsanteil PR/Beihilfe")
                                repDesc.visible = True
                            Case Else
                                ' Unlisted files keep their stored visibility, which for
                                ' discovered files is the show value decided at discovery. Records
                                ' with fewer than six fields default to visible.
                                If felder.Length > 5 Then
                                    repDesc.visible = CBool(felder(5))
                                Else
                                    repDesc.visible = True
                                End If
                        End Select

                        'Objekte speichern:
                        colReports.Add(repDesc)
                    End If
                End If
            Next
            'neue Objekte dazupacken

            If Not hasHPR503 Then
                ' Fallback entry so Ergebnis resolves to a file even when no stored record names
                ' hpr503.rpt.
                repDesc = New reportsDesc
                repDesc.Beschreibung = "Ergebnis"
                repDesc.aktiv = True
                repDesc.ebene = "Person"
                repDesc.fileName = "HPR503.rpt"
                repDesc.headLine = ""
                repDesc.visible = True
                colReports.Add(repDesc)
            End If

            'neue Objekte suchen Fehlerhaft bei mehreren Mandanten
            'neue einfügen optional

            For foundIdx = 0 To dateien.Length - 1
                reportFile = dateien(foundIdx).Substring(pathLength)
                Application.DoEvents()

                ' Suffix match ignoring case. If no entry matches, the loop ends with i = Count +
                ' 1, which marks the file as new.
                For i = 1 To colReports.Count
                    repDesc = colReports(i)
                    If (reportFile.ToLower.EndsWith(repDesc.fileName.ToLower)) Then
                        Exit For
                    End If
                Next

                ' Names ending in b.rpt are never added here. Neither are names containing HPRSUB
                ' or those in availReportsList.
                If (i = colReports.Count + 1) AndAlso Not reportFile.ToLower.EndsWith("b.rpt") Then
                    Application.DoEvents()
                    If reportFile.ToUpper.IndexOf("HPRSUB") > -1 Then
                        Continue For
                    End If

                    If availReportsList.IndexOf(reportFile.ToLower & ";") = -1 Then
                        exportBaustein.globFrmBestand.StatusStripInfo.Text = "Prüfe " & reportFile
                        rptDoc.Load(GlobalVars.crx_lib & "\" & path & "\" & reportFile)

                        ' Only reports with a non-empty title are described. Produktaufteilung is
                        ' always hidden, and the four option subjects follow their flags. Any
                        ' other subject is hidden when only ATZ or only Jubilaeum is active.
                        If Not (rptDoc.SummaryInfo.ReportTitle Is Nothing) AndAlso rptDoc.SummaryInfo.ReportTitle.Length > 0 Then
                            Dim show As Boolean = True
                            Select Case rptDoc.SummaryInfo.ReportSubject
                                Case "Produktaufteilung" 'wird gar nicht benötigt
                                    show = False
                                Case "Gutachten"
                                    If Not GlobalVars.option_gutachten Then show = False
                                Case "ATZ"
                                    If Not GlobalVars.glob_atz Then show = False
                                Case "Jubi"
                                    If Not GlobalVars.glob_Jubilaeum Then show = False
                                Case "Beihilfe"
                                    If Not GlobalVars.glob_beih Then show = False
                                Case Else
                                    If (GlobalVars.glob_NurAtz Or GlobalVars.glob_NurJubi) Then show = False
                            End Select
                            'Objekte speichern:
                            repDesc = New reportsDesc
                            lastSlash = reportFile.LastIndexOf("\")
                            If lastSlash > -1 Then
                                repDesc.fileName = reportFile.Substring(lastSlash + 1)
                            Else
                                repDesc.fileName = reportFile
                            End If
                            repDesc.aktiv = True
                            ' The report's keywords field serves as its level, which getReports
                            ' compares against.
                            repDesc.ebene = rptDoc.SummaryInfo.KeywordsInReport
                            repDesc.Beschreibung = rptDoc.SummaryInfo.ReportTitle
                            repDesc.visible = show
                            repDesc.subject = rptDoc.SummaryInfo.ReportSubject
                            colReports.Add(repDesc)
                        End If
                        rptDoc.Close()
                    End If
                End If
            Next
            ' Persisting here lets the next load take discovered entries from settings instead of
            ' opening each report again.
            saveReportDesc()

        Catch ex As Exception
            ' Any failure, such as a stored record with too few fields, ends the rebuild with the
            ' entries collected so far. The settings are then left unsaved.
            MsgBox("Fehler in Zeile 401: " + ex.Message, MsgBoxStyle.Information, Baustein.header)
        End Try
        rptDoc.Close()
        rptDoc.Dispose()
        exportBaustein.globFrmBestand.StatusStripInfo.Text = ""
    End Sub

    ''' <summary>
    ''' Resolves a title to a full path built from crx_lib and the path argument, independent of the
    ''' directory the cache was read from. Gutachten first takes hpr514.rpt by file name, then any
    ''' entry with that title, visible or not. Other titles match only visible entries, ignoring
    ''' case.
    ''' </summary>
    Friend Function getReportFileFromTitle(ByVal title As String, ByVal useServerReps As Boolean, Optional ByVal path As String = "Reports") As String
        Dim i As Integer, r As reportsDesc
        If colReports Is Nothing Then
            readReportDesc(GlobalVars.reportsDirName)
        End If
        If title.ToLower = "gutachten" Then
            For i = 1 To colReports.Count
                r = colReports(i)
                If r.fileName.ToLower = "hpr514.rpt" Then
                    Return GlobalVars.crx_lib & "\" & path & "\" & r.fileName
                End If
            Next

            For i = 1 To colReports.Count
                r = colReports(i)
                If r.Beschreibung.ToLower = title.ToLower Then
                    Return GlobalVars.crx_lib & "\" & path & "\" & r.fileName
                End If
            Next
        Else
            For i = 1 To colReports.Count
                r = colReports(i)
                If r.visible AndAlso String.Compare(r.Beschreibung, title, True) = 0 Then
                    Return GlobalVars.crx_lib & "\" & path & "\" & r.fileName
                End If
            Next
        End If

        ' Fallback for titles not matched above; for example, a hidden HPR509 entry still resolves
        ' through 'Teilwertentwicklung getrennt'. Unknown titles give an empty string.
        Select Case title
            Case "Ergebnis"
                Return GlobalVars.crx_lib & "\" & path & "\HPR503.rpt"
            Case "Ergebnis reduziert"
                Return GlobalVars.crx_lib & "\" & path & "\HPR503.rpt"
            Case "Erweiterte Übersicht"
                Return GlobalVars.crx_lib & "\" & path & "\HPR502E.RPT"
            Case "Teilwertentwicklung je Mandant getrennt"
                Return GlobalVars.crx_lib & "\" & path & "\HPR508.RPT"
            Case "Teilwertentwicklung getrennt"
                Return GlobalVars.crx_lib & "\" & path & "\HPR509.RPT"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Serialises entries as fileName|Beschreibung|aktiv|ebene|headLine|visible|subject; with
    ''' Booleans as True/False, the layout readReportDesc indexes as fields 0 to 6. Values are not
    ''' escaped, so a '|' or ';' inside a title or headline shifts the fields on the next load.
    ''' colReports must not be Nothing here.
    ''' </summary>
    Private Sub saveReportDesc()
        Dim i As Integer, r As reportsDesc
        Dim repStr As New System.Text.StringBuilder

        For i = 1 To colReports.Count
            r = colReports(i)
            repStr.Append(r.fileName).Append("|").Append(r.Beschreibung).Append("|")
            repStr.Append(r.aktiv).Append("|").Append(r.ebene).Append("|").Append(r.headLine).Append("|")
            repStr.Append(r.visible).Append("|").Append(r.subject).Append(";")
        Next
        My.Settings.ReportsDesc = repStr.ToString
    End Sub

    ''' <summary>
    ''' Returns the shared live collection, so changes a caller makes affect every lookup but are
    ''' not saved until setColReports is called.
    ''' </summary>
    Friend Function getColReports() As Collection
        If colReports Is Nothing Then
            readReportDesc(GlobalVars.reportsDirName)
        End If
        Return colReports
    End Function

    Friend Function getHeadline(ByVal reportName As String) As String
        Dim i As Integer, rep As reportsDesc
        If colReports Is Nothing Then
            readReportDesc(GlobalVars.reportsDirName)
        End If
        For i = 1 To colReports.Count
            rep = colReports(i)
            ' Matches the exact file name or any reportName containing it, ignoring case. A full
            ' path ending in \HPR514.rpt therefore finds the HPR514.rpt entry, and the first match
            ' in collection order wins.
            If String.Compare(rep.fileName, reportName, True) = 0 Or reportName.IndexOf(rep.fileName, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                ' Prefixing an empty string turns a Nothing headline into an empty string before
                ' trimming.
                Return ("" & rep.headLine).Trim
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Returns the file name tied to the current repName, or an empty string for any other value.
    ''' </summary>
    Friend Function resName() As String
        Select Case repName
            Case "Formelwerk"
                Return "Formelwerk.rpt"
            Case "PR Rechengrundlagen"
                Return "HPRRGPR.rpt"
        End Select
        Return ""
    End Function
End Module
