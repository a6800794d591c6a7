' Fills the parameters of a Crystal Reports document from this form's controls, system settings
' and global flags, picks the report file for a chosen title, and loads the recently used clients
' into mdsReport. When a report is picked in cmbReports, the handler remembers it for the current
' category and resolves its file through getReportFileName. It then calls loadParameterList and
' handleCheckboxes, and switches the Zinsanteil combo box against its label. putReportParams is
' given an already loaded ReportDocument and walks its parameter fields once, so it must run after
' the document is loaded and before it is shown or printed.
Imports System
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Partial Friend Class frmCrystalRpSmall
    Inherits System.Windows.Forms.Form

    Dim isDSPrintServer As Boolean = False

    ''' <summary>
    ''' InitializeComponent creates the controls, so it must run before any handler or
    ''' putReportParams reads them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Gives each parameter field a value chosen by its upper-cased name, with unknown names
    ''' falling back to a default encoded in the name itself. Returns True once the loop ends;
    ''' returns False on a missing Gutachten license or on any exception, after showing a message.
    ''' Fields already set before such an exit keep their values.
    ''' </summary>
    Private Function putReportParams(ByRef reportDocument As ReportDocument, reportName As String, repdetail As String, reportTitle As String) As Boolean

        ' The text box wins only when it is numeric; otherwise the system parameter
        ' AnzTeilwertZeilen is used, defaulting to "5". Either way the value is passed on as a
        ' string.
        Dim anzJahre As String
        If IsNumeric(txtAnzJahre.Text) Then
            anzJahre = txtAnzJahre.Text
        Else
            anzJahre = Settings.getSysPar("AnzTeilwertZeilen", "5")
        End If

        Try
            ' Every Case label must be upper case to match, because the field name is upper-cased
            ' before the comparison.
            For Each parameterDefinition As ParameterField In reportDocument.ParameterFields
                Select Case parameterDefinition.ParameterFieldName.ToUpper
                    ' Matched so that it stays out of the fallback branch, but it is given no
                    ' value.
                    Case "ALLGEMEINERG"
                    Case "REPORTTITLE"
                        parameterDefinition.CurrentValues.AddValue(reportTitle)
                    Case "HEADLINE"
                        parameterDefinition.CurrentValues.AddValue(ReportDesc.getHeadline(reportName))
                    Case "SEITENZAHL"
                        ' Only "Unterdrücken" turns page numbers off, so empty or unknown combo
                        ' text still prints them.
                        Select Case cmbCRXSeitenzahl.Text
                            Case ("Unterdrücken")
                                parameterDefinition.CurrentValues.AddValue(False)
                            Case ("Fortlaufend")
                                parameterDefinition.CurrentValues.AddValue(True)
                            Case Else
                                parameterDefinition.CurrentValues.AddValue(True)
                        End Select
                    Case "SEITENZAHLFORT"
                        ' Unlike SEITENZAHL, only "Fortlaufend" gives True here. An empty combo
                        ' therefore prints page numbers that are not continuous.
                        Select Case cmbCRXSeitenzahl.Text
                            Case ("Unterdrücken")
                                parameterDefinition.CurrentValues.AddValue(False)
                            Case ("Fortlaufend")
                                parameterDefinition.CurrentValues.AddValue(True)
                            Case Else
                                parameterDefinition.CurrentValues.AddValue(False)
                        End Select
                    Case "DRUCKDATUM"
                        parameterDefinition.CurrentValues.AddValue(chkDruckDatum.Checked)
                    Case "GETRENNT"
                        If chkGetrennt.Checked Then
                            parameterDefinition.CurrentValues.AddValue("J")
                        Else
                            parameterDefinition.CurrentValues.AddValue("N")
                        End If
                    Case "ANZJAHRE"
                        parameterDefinition.CurrentValues.AddValue(anzJahre)
                    Case "BEIHILFEANZ"
                        ' True only when the global Beihilfe flag and the checkbox are both set.
                        parameterDefinition.CurrentValues.AddValue(GlobalVars.glob_beih AndAlso chkBeihilfe.Checked)

                    Case "DETAIL"
                        parameterDefinition.CurrentValues.AddValue(repdetail)
                    Case "VERSION"
                        parameterDefinition.CurrentValues.AddValue(exportBaustein.maxHPRVersion)
                    Case "GUTACHTEN"
                        ' A licensed Gutachten parameter gets no value here. Without the license
                        ' the whole method stops at once and returns False.
                        If GlobalVars.option_gutachten Then
                        Else
                            MsgBox("Ihre Lizenz reicht für diesen Report nicht aus.", MsgBoxStyle.Exclamation, Baustein.header)
                            Return False
                        End If

                    Case "FAKTOR"
                        Dim ruFaktor As Single
                        ruFaktor = Settings.getSysPar("RUFaktor", PrConst.defProjektSpez)
                        ' In the TORLALIN version the factor is always 0, whatever the system setting
                        ' holds.
                        If PrConst.TORLALINVersion Then ruFaktor = 0
                        parameterDefinition.CurrentValues.AddValue(ruFaktor)

                    Case "HINWEIS"
                        parameterDefinition.CurrentValues.AddValue(Settings.getSysPar("PrognoseHinweis", ""))

                    Case "ATZ"
                        parameterDefinition.CurrentValues.AddValue(GlobalVars.glob_atz)

                    Case "JUBI"
                        parameterDefinition.CurrentValues.AddValue(GlobalVars.glob_Jubilaeum)

                    Case "BEIH", "BEIHILFE"
                        parameterDefinition.CurrentValues.AddValue(GlobalVars.glob_beih)

                    Case "PROGNOSE"
                        parameterDefinition.CurrentValues.AddValue(GlobalVars.glob_prognose)

                    Case "ZINSVVJ"
                        parameterDefinition.CurrentValues.AddValue(Settings.getSysPar("RechnungsZinsVersVJ", "0"))
                    Case "ZINSBEIHVJ"
                        parameterDefinition.CurrentValues.AddValue(Settings.getSysPar("RechnungsZinsBHVJ", "0"))
                    Case "USEBARWERTE"
                        parameterDefinition.CurrentValues.AddValue(chkBarwerte.Checked)

                    ' The ZA settings below share one rule: a numeric setting is passed on as its
                    ' string, and anything else, such as "x", is replaced by 0.
                    Case "ZARUECKSTELLUNG"
                        Dim zaRueckValue As String
                        zaRueckValue = Settings.getSysPar("ZARueckWert", "0")
                        If Not IsNumeric(zaRueckValue) Then
                            parameterDefinition.CurrentValues.AddValue(0)
                        Else
                            parameterDefinition.CurrentValues.AddValue(zaRueckValue)
                        End If
                    Case "ZAZINS"
                        Dim zaShow As String
                        zaShow = Settings.getSysPar("ZAZins", 0)
                        If Not IsNumeric(zaShow) Then
                            parameterDefinition.CurrentValues.AddValue(0)
                        Else
                            parameterDefinition.CurrentValues.AddValue(zaShow)
                        End If
                    Case "ZALEISTUNGEN"
                        Dim zshows As String
                        zshows = Settings.getSysPar("ZALeistung", 0)
                        If Not IsNumeric(zshows) Then
                            parameterDefinition.CurrentValues.AddValue(0)
                        Else
                            parameterDefinition.CurrentValues.AddValue(zshows)
                        End If
                    Case "ZAZINSAUFWAND"
                        Dim zshows As String
                        zshows = Settings.getSysPar("ZAErgebnis", "0")
                        If Not IsNumeric(zshows) Then
                            parameterDefinition.CurrentValues.AddValue(0)
                        Else
                            parameterDefinition.CurrentValues.AddValue(zshows)
                        End If
                    Case "ZAMASSGEBLICH"
                        Dim zshows As String
                        zshows = Settings.getSysPar("ZAMassgeblich", "0")
                        If Not IsNumeric(zshows) Then
                            parameterDefinition.CurrentValues.AddValue(0)
                        Else
                            parameterDefinition.CurrentValues.AddValue(zshows)
                        End If

                    Case "PRINTZA"
                        ' PRINTZA and ZAVV read the same combo box. "Variante Vorjahr" sets only
                        ' PRINTZA and "Variante Abzinsung" sets only ZAVV, so at most one of them
                        ' is True.
                        If cmbZinsanteil.Text = "Variante Vorjahr" Then
                            parameterDefinition.CurrentValues.AddValue(True)
                        Else
                            parameterDefinition.CurrentValues.AddValue(False)
                        End If

                    Case "JEMANDANT"
                        ' The comparison is in lower case, so "Bestand" in any casing uses the
                        ' checkbox. Every other category always gets True.
                        If cmbKategorie.Text.ToLower = "bestand" Then
                            parameterDefinition.CurrentValues.AddValue(chkJeMandant.Checked)
                        Else
                            parameterDefinition.CurrentValues.AddValue(True)
                        End If


                    Case "ISDEBUG"
                        parameterDefinition.CurrentValues.AddValue(GlobalVars.isDebugMode)
                    Case "STICHTAG"
                        parameterDefinition.CurrentValues.AddValue(Settings.getSysPar("Stichtag", PrConst.defStichtag))
                    Case "ISDEMO"
                        parameterDefinition.CurrentValues.AddValue(GlobalVars.isDemoLizenz)


                    ' These names always receive an empty string, whatever their declared value
                    ' type.
                    Case "SHOWATZ", "SHOWBEIH", "SHOWJUBI", "DEBUG", "DEBUGMODE", "TWBW", "FILTER", "DATENFILTER", "SORT", "SORTORDER", "NURESTG", "GRUPPIERUNG", "HIGHLIGHT", "CUSTOMER"
                        parameterDefinition.CurrentValues.AddValue("")

                    Case "ZAVV"
                        If cmbZinsanteil.Text = "Variante Abzinsung" Then
                            parameterDefinition.CurrentValues.AddValue(True)
                        Else
                            parameterDefinition.CurrentValues.AddValue(False)
                        End If

                    ' Evaluates to "LBLMANDANT", so it matches the upper-cased field name.
                    Case "lblMandant".ToUpper
                        parameterDefinition.CurrentValues.AddValue(My.Settings.BenennungMandant)
                    Case Else
                        ' The prefix test uses the original, case-sensitive name. Fields starting
                        ' with "Pm-" or "ind-" are left without a value.
                        If parameterDefinition.ParameterFieldName.StartsWith("Pm-") Then

                        ElseIf parameterDefinition.ParameterFieldName.StartsWith("ind-") Then

                        Else
                            ' The default comes from the text between the first and second
                            ' underscore of the name. For example, "Titel_Abc" gives "Abc" and
                            ' "A_B_C" gives "B". A name without an underscore gets an empty or
                            ' zero default.
                            Select Case parameterDefinition.ParameterValueType
                                Case ParameterValueKind.StringParameter
                                    If parameterDefinition.ParameterFieldName.IndexOf("_") = -1 Then
                                        parameterDefinition.CurrentValues.AddValue("")
                                    Else
                                        parameterDefinition.CurrentValues.AddValue(parameterDefinition.ParameterFieldName.Split("_"c)(1))
                                    End If

                                Case ParameterValueKind.BooleanParameter
                                    ' The test is case-sensitive on the original name, so
                                    ' "Show_TRUE" gives True while "Show_true" gives False.
                                    If parameterDefinition.ParameterFieldName.EndsWith("_TRUE") Then
                                        parameterDefinition.CurrentValues.AddValue(True)
                                    Else
                                        parameterDefinition.CurrentValues.AddValue(False)
                                    End If

                                ' "Jahre_5" yields the string "5", while "Jahre_x" or "Jahre"
                                ' yields 0.
                                Case ParameterValueKind.NumberParameter, ParameterValueKind.CurrencyParameter
                                    If parameterDefinition.ParameterFieldName.IndexOf("_") = -1 Then
                                        parameterDefinition.CurrentValues.AddValue(0)
                                    Else
                                        Dim z As String = parameterDefinition.ParameterFieldName.Split("_"c)(1)
                                        If IsNumeric(z) Then
                                            parameterDefinition.CurrentValues.AddValue(z)
                                        Else
                                            parameterDefinition.CurrentValues.AddValue(0)
                                        End If
                                    End If

                                ' The part after the underscore is used only if IsDate accepts it;
                                ' otherwise the value is Nothing.
                                Case ParameterValueKind.DateTimeParameter
                                    If parameterDefinition.ParameterFieldName.IndexOf("_") = -1 Then
                                        parameterDefinition.CurrentValues.AddValue(Nothing)
                                    Else
                                        Dim z As String = parameterDefinition.ParameterFieldName.Split("_"c)(1)
                                        If IsDate(z) Then
                                            parameterDefinition.CurrentValues.AddValue(z)
                                        Else
                                            parameterDefinition.CurrentValues.AddValue(Nothing)
                                        End If
                                    End If

                            End Select
                        End If

                End Select
            Next


            Return True
        Catch ex As Exception
            ' Any exception from reading settings or adding a value ends up here, so callers only
            ' see False.
            MsgBox("Fehler beim Setzen des Parameters für den Bericht: " & ex.Message)
            Return False
        End Try

    End Function

    Private Sub btnArchive_Click(sender As Object, e As EventArgs) Handles cmdArchive.Click

    End Sub

    ''' <summary>
    ''' Loads the recently used clients into mdsReport. Only entries that parse as Long reach the IN
    ''' list, written back as plain digits. For example, " 12; x;7" becomes "12,7", and a list
    ''' without numbers becomes -1, which matches no client.
    ''' </summary>
    Private Sub fetchMandant()

        Try
            Dim mdIDs As String = My.Settings.LetzteMandanten
            Dim idList As New List(Of String)
            If mdIDs IsNot Nothing Then
                For Each idPart As String In mdIDs.Split(";"c)
                    Dim idValue As Long
                    If Long.TryParse(idPart.Trim, idValue) Then idList.Add(idValue.ToString)
                Next
            End If
            mdIDs = String.Join(",", idList)
            ' Falling back to -1 keeps the IN list non-empty, since "in ()" would not be valid
            ' SQL.
            If mdIDs = "" Then mdIDs = "-1"
            mdsReport = New clsMultiDS("Select id,MandantName,mitglied,Orgeinheit from Mandant where id in (" & mdIDs & ") order by Mitglied,MandantName", "Mandant", GlobalVars.hpr5Conn, False, Nothing, False)
        Catch ex As Exception
            MsgBox("Fehler in Zeile 1363: " & ex.Message, MsgBoxStyle.Information, Baustein.header)
        End Try
    End Sub

    ''' <summary>
    ''' A fixed set of titles maps straight to files under crx_lib\reports, and "Ergebnis" and
    ''' "Ergebnis reduziert" share HPR503.rpt. "Gutachten" prefers the GutaReport system parameter
    ''' and falls back to the ReportDesc lookup when that is empty. All other titles go to the
    ''' lookup.
    ''' </summary>
    Private Function getReportFileName(reportTitle As String) As String

        ' The lookup uses the SQL Server variant only when the connection is not Access and the
        ' category is not "Person". For example, a SQL Server connection with category "Person"
        ' still gives False. The non-short-circuit And evaluates both sides.
        Dim isSQLServer As Boolean = (GlobalVars.hpr5Conn.server <> HPRDB.serverTyp.ACCESS) And cmbKategorie.Text <> "Person"

        Select Case reportTitle
            Case "Ergebnis"
                Return GlobalVars.crx_lib & "\reports\HPR503.rpt"
            Case "Ergebnis reduziert"
                Return GlobalVars.crx_lib & "\reports\HPR503.rpt"
            Case "Erweiterte Übersicht"
                Return GlobalVars.crx_lib & "\reports\HPR502E.RPT"
            Case "Teilwertentwicklung je Mandant getrennt"
                Return GlobalVars.crx_lib & "\reports\HPR508.RPT"
            Case "Teilwertentwicklung getrennt"
                Return GlobalVars.crx_lib & "\reports\HPR509.RPT"
            Case "Gutachten"
                Dim reportFile = Settings.getSysPar("GutaReport", "")
                If reportFile.Length = 0 Then reportFile = ReportDesc.getReportFileFromTitle(reportTitle, isSQLServer, "Reports")
                Return reportFile
            Case Else
                Return ReportDesc.getReportFileFromTitle(reportTitle, isSQLServer, "Reports")
        End Select

    End Function

    ''' <summary>
    ''' Stores the chosen report in a separate setting for each category; any other category text
    ''' stores nothing. The file name is resolved before loadParameterList runs and is then handed
    ''' to handleCheckboxes.
    ''' </summary>
    Private Sub cmbReports_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbReports.SelectedValueChanged

        Select Case cmbKategorie.Text
            Case "Bestand"
                My.Settings.LetzterReport = cmbReports.Text
            Case "Mandant"
                My.Settings.LetzterReportM = cmbReports.Text
            Case "Person"
                My.Settings.LetzterReportP = cmbReports.Text
        End Select

        Dim reportFileName = getReportFileName(cmbReports.Text)
        loadParameterList()

        handleCheckboxes(reportFileName)
        ' The label takes the combo box's exact size and position, so the two swap in the same
        ' spot. The combo box is the default, shown for every report not listed below.
        lblVarianteAbzinsung.Size = cmbZinsanteil.Size
        lblVarianteAbzinsung.Location = cmbZinsanteil.Location
        cmbZinsanteil.Visible = True
        lblVarianteAbzinsung.Visible = False
        ' Requires a backslash after the first character. The file name after the last backslash
        ' is compared in upper case, so the extension's casing does not matter.
        If reportFileName.IndexOf("\") > 0 Then
            Dim myreportName As String = reportFileName.Substring(reportFileName.LastIndexOf("\") + 1)
            Select Case myreportName.ToUpper
                ' For these three reports the label replaces the combo box. Hiding the combo box
                ' leaves its Text unchanged, and putReportParams still reads that Text for PRINTZA
                ' and ZAVV.
                Case "HPR540.RPT", "HPR539.RPT", "HPR541.RPT"
                    lblVarianteAbzinsung.Visible = True
                    cmbZinsanteil.Visible = False
            End Select
        End If


    End Sub
End Class
