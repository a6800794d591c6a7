' Prints, previews and exports Crystal Reports documents for one or more Mandant ids, and prepares
' the record filters and summary data they need. initExport stores the category, person selection
' and mdsPersonen in form fields and restores the option controls from My.Settings. toPrinter,
' toPDF and toXLS then fill repDocExpo through fill_report from those fields, while prepare and
' showVorschau route the preview through listenDruck. toPrinter always refills repDocExpo, whereas
' toPDF and toXLS fill it only when it is still Nothing and otherwise export the document already
' held. AddFilter adds Mandant and person conditions to a report's record selection formula,
' getZufDS sums yearly rueckstellung and zufuehrung values per Mandant into a dsZuf dataset, and
' handleCheckboxes2 enables only the options whose parameters the loaded report declares.
Partial Friend Class frmCrystalRpSmall
	Inherits System.Windows.Forms.Form
	
	'die Kategorie für die Anzeige der entsprechenden ReportNamen
	
	Private Sub loadParameterList()
		'Parameter Liste der Reports
		If parameterList Is Nothing Then
			' Built only on the first call; later calls keep the existing collection. Each entry
			' maps a report file name, the key, to its parameter names, each followed by ';'.
			' Collection keys are compared without regard to case, so "HPR501.rpt" and
			' "HPR501.RPT" would be the same key, and adding a key twice throws an
			' ArgumentException.
			parameterList = New Collection
			parameterList.Add("headline;", "TORLALIN1.rpt")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;Beih;getrennt;prognose;faktor;", "TORLALIN2.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;hinweis;useBarwerte;faktor;", "TORLALIN3.RPT")
			' Repeated names are kept as written, e.g. stichtag three times here.
			parameterList.Add("jeMandant;headline;version;seitenzahl;druckdatum;stichtag;stichtag;stichtag;", "GutachtenPlanung.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;", "HPR501.rpt")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;getrennt;ZAZinsaufwand;jeMandant;ZARueckstellung;ZAZins;ZALeistungen;ZAZinsaufwand;ZAMassgeblich;printZA;", "HPR502.RPT")
			parameterList.Add("Headline;Druckdatum;Seitenzahl;version;Seitenzahlfort;Beih;getrennt;prognose;ATZ;ZARueckstellung;jeMandant;ZARueckstellung;ZAZins;ZALeistungen;ZAZinsaufwand;ZAMassgeblich;printZA;", "HPR502E.RPT")
			parameterList.Add("DETAIL;ANZJAHRE;Headline;Seitenzahl;Druckdatum;version;prognose;Seitenzahlfort;Pm-Person.ID;Pm-Person.KuerzErrechnen;", "HPR503.RPT")
			parameterList.Add("ANZJAHRE;Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;", "HPR504.rpt")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;", "HPR505.rpt")
			' Entries of the form Pm-Table.Field stand next to plain parameter names, and their
			' repeats are kept too.
			parameterList.Add("Headline;Seitenzahl;Druckdatum;ANZJAHRE;prognose;version;BEIHILFE;ATZ;Seitenzahlfort;Pm-Person.GebDat;Pm-PersErg.ErgRenteAb;Pm-Person.ID;Pm-Person.ID;Pm-Person.GebDat;Pm-PersErg.ErgRenteAb;Pm-Person.GebDat;Pm-PersErg.ErgRenteAb;Pm-Person.ID;Pm-Person.GebDat;Pm-PersErg.ErgRenteAb;Pm-Person.ID;Pm-Person.GebDat;Pm-PersErg.ErgRenteAb;Pm-Person.ID;Pm-Person.ID;Pm-Person.KuerzErrechnen;Pm-Person.GebDat;Pm-PersErg.ErgRenteAb;Pm-Person.ID;", "HPR506.rpt")
			parameterList.Add("Headline;druckdatum;seitenzahl;version;jeMandant;Seitenzahlfort;", "HPR508.RPT")
			parameterList.Add("Headline;seitenzahl;druckdatum;version;", "HPR509.rpt")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;prognose;ZAZinsaufwand;jeMandant;getrennt;ZARueckstellung;ZAZins;ZALeistungen;ZAZinsaufwand;ZAMassgeblich;printZA;", "HPR510.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;jeMandant;getrennt;", "HPR511.RPT")
			parameterList.Add("Headline;Druckdatum;Seitenzahl;version;Seitenzahlfort;jeMandant;", "HPR512.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;Beih;prognose;ZAZinsaufwand;jeMandant;getrennt;ZARueckstellung;ZAZins;ZALeistungen;ZAZinsaufwand;ZAMassgeblich;printZA;", "HPR513.RPT")
			parameterList.Add("faktor;Gutachten;", "HPR514.rpt")
			parameterList.Add("Headline;Druckdatum;Seitenzahl;version;Seitenzahlfort;", "HPR515.rpt")
			parameterList.Add("Headline;Druckdatum;Seitenzahl;version;Seitenzahlfort;", "HPR516.RPT")
			parameterList.Add("DETAIL;ANZJAHRE;Headline;Druckdatum;Seitenzahl;version;prognose;Seitenzahlfort;Pm-Person.ID;Pm-Person.KuerzErrechnen;", "HPR517.RPT")
			parameterList.Add("Headline;druckdatum;seitenzahl;version;jeMandant;", "HPR518.RPT")
			parameterList.Add("Headline;druckdatum;seitenzahl;version;jeMandant;Seitenzahlfort;", "HPR519.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;jeMandant;", "HPR520.rpt")
			parameterList.Add("DETAIL;ANZJAHRE;Headline;Druckdatum;Seitenzahl;version;Seitenzahlfort;", "HPR521.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;hinweis;useBarwerte;jeMandant;getrennt;", "HPR522.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;hinweis;useBarwerte;jeMandant;getrennt;", "HPR523.RPT")
			parameterList.Add("ZinsVVJ;ZinsBeihVJ;Headline;", "HPR525.rpt")
			parameterList.Add("ZinsVVJ;ZinsBeihVJ;Headline;", "HPR526.rpt")
			parameterList.Add("ZinsVVJ;ZinsBeihVJ;Headline;ZinsVVJ;ZinsBeihVJ;Headline;Pm-Mandant.Id;Pm-PersErg.ErgStichtag;", "HPR527.rpt")
			parameterList.Add("version;getrennt;Headline;anzJahre;beihilfeanz;Druckdatum;Seitenzahl;Seitenzahlfort;jeMandant;", "HPR533.RPT")
			parameterList.Add("version;getrennt;Headline;anzJahre;beihilfeanz;Druckdatum;Seitenzahl;Seitenzahlfort;jeMandant;", "HPR534.RPT")
			parameterList.Add("version;getrennt;Headline;anzJahre;Beihilfe;Druckdatum;Seitenzahl;Seitenzahlfort;jeMandant;", "HPR535.RPT")
			parameterList.Add("version;getrennt;Headline;anzJahre;Beihilfe;Druckdatum;Seitenzahl;Seitenzahlfort;jeMandant;", "HPR536.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;hinweis;jeMandant;getrennt;", "HPR537.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;hinweis;jeMandant;getrennt;", "HPR538.RPT")
			parameterList.Add("Produktaufteilung;Headline;Druckdatum;Seitenzahl;version;", "HPR5K02.rpt")
			parameterList.Add("Produktaufteilung;Headline;Seitenzahl;Druckdatum;version;", "HPR5K03.rpt")
			parameterList.Add("Produktaufteilung;Headline;Druckdatum;Seitenzahl;", "HPR5K04.rpt")
			parameterList.Add("version;getrennt;Headline;anzJahre;beihilfeanz;Druckdatum;Seitenzahl;Seitenzahlfort;jeMandant;", "H40 RückstFjJePerson.RPT")
			parameterList.Add("version;Headline;anzJahre;Druckdatum;Seitenzahl;Seitenzahlfort;jeMandant;", "H41 TeilwEntwJubi.RPT")
			parameterList.Add("version;Headline;anzJahre;Druckdatum;Seitenzahl;Seitenzahlfort;jeMandant;", "H49 TeilwEntwATZ.RPT")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;jeMandant;", "H42 HPRJubiJePerson.rpt")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;getrennt;jeMandant;", "H43 PersListeJubi.RPT")
			parameterList.Add("version;headline;Seitenzahl;Druckdatum;Seitenzahlfort;jeMandant;getrennt;", "H44 EntwPension.rpt")
			parameterList.Add("version;headline;Seitenzahl;Druckdatum;Seitenzahlfort;jeMandant;getrennt;", "H45 EntwBeihilfe.rpt")
			parameterList.Add("version;headline;Seitenzahl;Druckdatum;Seitenzahlfort;jeMandant;getrennt;", "H46 EntwPensBeih.rpt")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;hinweis;jeMandant;getrennt;", "H48 UebBeih5Jahre.RPT")
			parameterList.Add("Headline;Druckdatum;Seitenzahl;version;Seitenzahlfort;Beih;getrennt;prognose;ATZ;ZARueckstellung;jeMandant;Headline;Druckdatum;Seitenzahl;version;Seitenzahlfort;ZARueckstellung;jeMandant;", "H47 Übersicht mit Zusammenfassung.rpt")
			' An empty string records a report with no listed parameters, as for welser.rpt below.
			parameterList.Add("", "HPR502bvk.RPT")
			parameterList.Add("faktor;Gutachten;", "HPR5K11.rpt")
			parameterList.Add("version;getrennt;Headline;anzJahre;beihilfeanz;Druckdatum;Seitenzahl;Seitenzahlfort;", "HPR5SCS.RPT")
			parameterList.Add("faktor;", "KVS.rpt")
			parameterList.Add("faktor;", "KVS2.rpt")
			parameterList.Add("Headline;Seitenzahl;Druckdatum;version;Seitenzahlfort;getrennt;Pm-mandant.Mitglied;", "NVK-1.RPT")
			parameterList.Add("", "welser.rpt")
		End If
	End Sub
	
	Friend Sub toPrinter(ByVal reportName As String, ByVal mandant As String)
		' Any exception from filling or printing is caught and dropped, so the caller gets no sign
		' that nothing was printed.
		Try
			' The rewrite to Person stays in the shared kategorie field, so later toPDF or toXLS
			' calls fill with Person as well.
			If kategorie = "DirtyPerson" Then kategorie = "Person"
			' Replaces whatever document an earlier call left in repDocExpo, so a following toPDF
			' or toXLS exports this one.
			repDocExpo = fill_report(mandant, reportName, kategorie, mdsPersonen)
			' With Crystal Reports, a start and end page of 0 prints all pages; the output is
			' uncollated.
			repDocExpo.PrintToPrinter(0, False, 0, 0)
		Catch ex As Exception
		End Try
	End Sub
	
	Friend Sub prepare(ByVal reportName As String, ByVal mandanten As String)
		' The report name is handed over only through cmbReports.Text, so it is set before the
		' preview starts.
		cmbReports.Text = reportName
		showVorschau(mandanten)
	End Sub
	
	Private Sub showVorschau(ByVal mandanten As String)
		Try
			' The button is disabled while the report loads and re-enabled at the end in every
			' case, because both Try blocks catch all exceptions before the last line.
			cmdVorschau.Enabled = False
			Try
				' Overwrites the category that initExport or toPrinter stored with the combo's
				' current text.
				kategorie = cmbKategorie.Text
				listenDruck(kategorie, mdsPersonen, mandanten)
				' Without the eakte option, or when listenDruck left no ReportSource on the
				' viewer, archiving stays off.
				If option_eakte AndAlso Not rptViewer.ReportSource Is Nothing Then
					' Archiving requires the eakte option, a loaded report, exactly one entry
					' in LetzteMandanten, meaning no ';' in that setting, and the save permission.
					cmdArchive.Enabled = My.MySettings.Default.LetzteMandanten.Split(";".ToCharArray).Length = 1 AndAlso berechtigungEakteSpeichern
				Else
					cmdArchive.Enabled = False
				End If
			Catch ex As Exception
				' On an error the user sees the message, and cmdArchive may keep its previous
				' state because its assignment may not have run.
				MsgBox("Fehler beim Anzeigen des Berichtes: " & ex.Message)
			End Try
		Catch ex As Exception
		End Try
		cmdVorschau.Enabled = True
	End Sub
	
	Friend Sub toPDF(ByVal reportName As String, ByVal expoPath As String, ByVal mandant As String)
		' An already filled repDocExpo is exported unchanged, so reportName and mandant only take
		' effect when no document exists yet.
		If repDocExpo Is Nothing Then
			repDocExpo = fill_report(mandant, reportName, kategorie, mdsPersonen)
		End If
		' The .pdf extension is appended, so expoPath is passed without one; a path ending in
		' liste is written as liste.pdf.
		repDocExpo.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, expoPath & ".pdf")
		' Lets the form process pending window messages after the export before control returns.
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Friend Sub toXLS(ByVal reportName As String, ByVal expoPath As String, ByVal mandant As String)
		If repDocExpo Is Nothing Then
			repDocExpo = fill_report(mandant, reportName, kategorie, mdsPersonen)
		End If
		' Writes the Excel format with .xls appended, following the same path rule and reuse of
		' repDocExpo as toPDF.
		repDocExpo.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.Excel, expoPath & ".xls")
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub AddFilter(ByVal actMandant As String, ByVal report As CrystalDecisions.CrystalReports.Engine.ReportDocument)
		' Builds a Crystal selection formula from the Mandant ids and the two person filter boxes,
		' then ANDs it with any formula the report already has.
		Dim filter1 As String = ""
		Dim filter2 As String = ""
		Dim filterAll As String = ""
		Dim Mfilter As String = ""
		
		Dim hasPerson As Boolean = False
		Dim hasMandant As Boolean = False
		' Table names are compared in lower case. A Mandant table is ignored when actMandant is
		' "-1", the value getZufDS also treats as all Mandanten.
		For TabNr As Integer = 0 To report.Database.Tables.Count - 1
			If report.Database.Tables(TabNr).Name.ToLower = "person" Then
				hasPerson = True
			End If
			If report.Database.Tables(TabNr).Name.ToLower = "mandant" AndAlso actMandant <> "-1" Then
				hasMandant = True
			End If
		Next 
		
		' Reports without either table keep their selection formula untouched.
		If Not (hasMandant Or hasPerson) Then Return
		
		If hasMandant Then
			' Ids are separated by ';'. For "1;3", the loop yields "{Mandant.Id} =1 OR
			' {Mandant.Id} =3 OR ", and cutting the last three characters removes the final "OR ",
			' leaving a trailing space.
			Dim MandantenArray() As String = actMandant.Split(";".ToCharArray)
			For i As Integer = 0 To MandantenArray.Length - 1
				Mfilter &= "{Mandant.Id} =" & MandantenArray(i) & " OR "
			Next 
			Mfilter = Mfilter.Substring(0, Mfilter.Length - 3)
		End If
		If hasPerson Then
			If txtFilter1.Text.Trim <> "" Then
				' The first box is used verbatim as Crystal formula text, so it has to be valid
				' formula syntax already.
				filter1 = txtFilter1.Text
			End If
			If txtFilter2.Text.Trim <> "" Then
				' The second box becomes a like pattern on person.zusatzinfo2; single quotes are
				' doubled so that text containing an apostrophe stays inside the string literal.
				filter2 = " {person.zusatzinfo2} like'" & txtFilter2.Text.Replace("'", "''") & "'"
			End If
			' When both boxes are filled, each part is wrapped in parentheses and joined with AND;
			' when only the second is filled, it takes the place of filter1.
			If filter1 <> "" And filter2 <> "" Then
				filter1 = "(" & filter1 & ") AND (" & filter2 & ")"
			ElseIf filter2 <> "" Then 
				filter1 = filter2
			End If
			' Empty person boxes switch the person part off, so it adds no condition.
			If filter1 = "" Then hasPerson = False
		End If
		
		' For Mandant "2" and a second box of "A%", the result is "({Mandant.Id} =2 ) AND (
		' {person.zusatzinfo2} like'A%')".
		If hasMandant And hasPerson Then
			filterAll = "(" & Mfilter & ") AND (" & filter1 & ")"
		Else
			If hasMandant Then filterAll = Mfilter
			If hasPerson Then filterAll = filter1
		End If
		
		' Reached when the report has only a Person table and both boxes are empty.
		If filterAll = "" Then Return
		
		If report.DataDefinition.RecordSelectionFormula.Trim.Length = 0 Then ' Keine Selection definiert
			report.DataDefinition.RecordSelectionFormula = filterAll
		Else ' im Selection Experte selbst definierte Selection
			' Parentheses on both sides keep OR terms of either formula from binding across the
			' AND; the report's own selection still has to hold.
			report.DataDefinition.RecordSelectionFormula = "(" & filterAll & ") AND (" & report.DataDefinition.RecordSelectionFormula & ")"
		End If
	End Sub
	
	Private Function getZufDS(ByVal actMandant As String) As dsZuf
		' Returns a dsZuf with one mandant row per selected Mandant and, in its dt table, five
		' yearly rows per Mandant from the Stichtag year on.
		Dim ds As New dsZuf
		Dim dt, tbDTMandant, tbDTRueckst, tbDTZufMandant As DataTable
		Dim dr, drn As DataRow
		Dim has2005G, has1998 As Boolean
		Dim jahrIndex, summenIndex As Integer
		Dim mds As clsMultiDS
		Dim rueckstellungTW(), rueckstellungLA() As Single
		' Indices 0 to 10 are available, but the query below only returns years Stichtag to
		' Stichtag+6, so jahrIndex stays between 0 and 6.
		ReDim rueckstellungTW(10)
		ReDim rueckstellungLA(10)
		' The Stichtag system parameter fixes the base year StichYear; the same variable is later
		' reused for each row's own date.
		Dim stichTag As DateTime = getSysPar("Stichtag", defStichtag)
		Dim StichYear, StichYearBis As Integer
		
		StichYear = stichTag.Year
		' The query reads Stichtag to Stichtag+6, while the summary rows use indices 0 to 5, where
		' index 5 only serves the last zufuehrung.
		StichYearBis = StichYear + 6
		
		'die Mandanten holen
		If actMandant = "-1" Then
			' "-1" selects every Mandant; any other value is inserted verbatim into the IN list.
			mds = New clsMultiDS("Select id,MandantName,mitglied,Orgeinheit,isPlanungsMandant from mandant", "mandant", hpr5Conn)
		Else
			mds = New clsMultiDS("Select id,MandantName,mitglied,Orgeinheit,isPlanungsMandant from mandant where id in(" & actMandant & ")", "mandant", hpr5Conn)
		End If
		
		tbDTMandant = mds.DataTable("mandant")
		tbDTRueckst = ds.dt
		tbDTZufMandant = ds.mandant
		'Loop through mandanten
		For Each mr As DataRow In tbDTMandant.Rows
			has1998 = False
			has2005G = False
			' Totals and Richttafel flags are reset for each Mandant, so nothing carries over from
			' the previous one.
			Array.Clear(rueckstellungLA, 0, rueckstellungLA.Length)
			Array.Clear(rueckstellungTW, 0, rueckstellungTW.Length)
			
			'Mandanten in Result Dataset einbauen
			dr = tbDTZufMandant.NewRow
			tbDTZufMandant.Rows.Add(dr)
			dr("mid") = mr("id")
			dr("OE") = mr("orgeinheit")
			dr("mitglied") = mr("mitglied")
			dr("name") = mr("mandantname")
			dr("isPlanungsMandant") = mr("isPlanungsMandant")
			
			'Befülle DataTab mit Person, die Mandantenweise abholen, da die Daten zum Teil größer ist
			Dim strSQL As String = "SELECT perstw.*,person.mid,person.Personengruppe,PersErg.berechnungsvariante,person.versorgungsart,ergrichttafel " _
										& "FROM Person INNER JOIN (perserg INNER JOIN perstw ON perserg.persid = perstw.persid) ON (Person.ID = perstw.PersId) AND (Person.ID = perserg.PersId) " _
										& "WHERE (((Year([perstw].[stichtag]))>=" & CStr(StichYear) & " And (Year([perstw].[stichtag]))<=" & CStr(StichYearBis) & ")) and mid=" & mr("id")
			' Rows are fetched per Mandant through the mid condition. Reassigning mds does not
			' affect the loop, because the Mandant rows are already held in tbDTMandant.
			mds = New clsMultiDS(strSQL, "perstw", hpr5Conn)
			dt = mds.DataTable("perstw")
			
			For Each r As DataRow In dt.Rows
				stichTag = r("stichtag")
				' Offset from the base year: a stichtag in StichYear+2 adds to index 2.
				jahrIndex = stichTag.Year - StichYear
				' Aktive(r) and Beamte auf Zeit add twg under Teilwertverfahren, else bwg. Former
				' actives add twg only when Teilwertverfahren and Beamtenversorgung both apply,
				' else bwg. Both groups go into the TW totals; every other Personengruppe adds bwg
				' to the LA totals.
				Select Case r("Personengruppe")
					Case "Aktive(r)", "Beamte auf Zeit"
						If r("berechnungsvariante") = "Teilwertverfahren" Then
							rueckstellungTW(jahrIndex) += r("twg")
						Else
							rueckstellungTW(jahrIndex) += r("bwg")
						End If
					Case "ehem. Aktive(r)"
						If r("berechnungsvariante") = "Teilwertverfahren" Then
							If r("versorgungsart") = "Beamtenversorgung" Then
								rueckstellungTW(jahrIndex) += r("twg")
							Else
								rueckstellungTW(jahrIndex) += r("bwg")
							End If
						Else
							rueckstellungTW(jahrIndex) += r("bwg")
						End If
					Case Else ' LA Person
						rueckstellungLA(jahrIndex) += r("bwg")
				End Select
				' A flag set by any row stays set for the whole Mandant and is copied into each of
				' its summary rows.
				If r("ergRichttafel") = "Heubeck2005G" Then has2005G = True
				If r("ergRichttafel") = "Heubeck1998" Then has1998 = True
			Next 
			
			'Rückstellung und Zuführung als Summenloop anhängen
			For summenIndex = 0 To 4
				drn = tbDTRueckst.NewRow
				tbDTRueckst.Rows.Add(drn)
				drn.Item("mid") = mr.Item("id")
				' stichtag and jahr both receive the year number, not a date.
				drn.Item("stichtag") = summenIndex + StichYear
				drn.Item("jahr") = summenIndex + StichYear
				drn.Item("rueckstellung") = rueckstellungTW(summenIndex)
				drn.Item("rueckstellungLa") = rueckstellungLA(summenIndex)
				drn.Item("rueckstellungGes") = rueckstellungTW(summenIndex) + rueckstellungLA(summenIndex)
				' zufuehrung is next year's total minus this year's. TW of 100 in StichYear and
				' 130 in StichYear+1 give 30 in the first row; the row for StichYear+4 reads index
				' 5.
				drn.Item("zufuehrung") = rueckstellungTW(summenIndex + 1) - rueckstellungTW(summenIndex)
				drn.Item("zufuehrungLa") = rueckstellungLA(summenIndex + 1) - rueckstellungLA(summenIndex)
				drn.Item("zufuehrungGes") = drn.Item("zufuehrung") + drn.Item("zufuehrungLa")
				drn.Item("h1998") = has1998
				drn.Item("h2005G") = has2005G
			Next 
		Next 
		
		Return (ds)
	End Function
	
	Private Sub txtAnzJahre_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnzJahre.KeyPress
		' Key characters not found in PrConst.numericKeys are marked handled, so the text box
		' drops them.
		If PrConst.numericKeys.IndexOf(e.KeyChar) = -1 Then e.Handled = True
	End Sub
	
	Private Sub handleCheckboxes2(ByVal rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument)
		' All options start disabled and are enabled only for parameters the report declares, with
		' names matched in upper case.
		cmbCRXSeitenzahl.Enabled = False
		chkDruckDatum.Enabled = False
		chkGetrennt.Enabled = False
		chkBeihilfe.Enabled = False
		chkBarwerte.Enabled = False
		cmbZinsanteil.Enabled = False
		chkJeMandant.Enabled = False
		' An exception while reading the parameters ends the loop and leaves the remaining options
		' disabled.
		Try
			For Each p As CrystalDecisions.Shared.ParameterField In rpt.ParameterFields
				Select Case p.ParameterFieldName.ToUpper
					Case "SEITENZAHL"
						cmbCRXSeitenzahl.Enabled = True
					Case "SEITENZAHLFORT"
						cmbCRXSeitenzahl.Enabled = True
					Case "DRUCKDATUM"
						chkDruckDatum.Enabled = True
					Case "GETRENNT"
						chkGetrennt.Enabled = True
					' Only a parameter named BEIHILFEANZ enables chkBeihilfe; a parameter named
					' BEIHILFE matches no case.
					Case "BEIHILFEANZ"
						chkBeihilfe.Enabled = True
					Case "USEBARWERTE"
						chkBarwerte.Enabled = True
					Case "PRINTZA"
						cmbZinsanteil.Enabled = True
					Case "JEMANDANT"
						' JEMANDANT is offered only in the Bestand category.
						If cmbKategorie.Text = "Bestand" Then chkJeMandant.Enabled = True
				End Select
			Next 
		Catch ex As Exception
		End Try
	End Sub
	
	Private Sub cmdDeckblatt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeckblatt.Click
	End Sub
	
	Private Sub cmbDeckblatt_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDeckblatt.SelectedIndexChanged
	End Sub
	
	Friend Sub initExport(ByVal selPersonenIds As String, ByVal selKategorie As String, ByVal StichTag As DateTime, ByVal mdsPersonen As clsMultiDS, ByVal zus1 As String, ByVal zus2 As String, ByVal tabNr As Integer)
		' Only the passed category is added, so the combo offers a single choice.
		cmbKategorie.Items.Add(selKategorie)
		cmbKategorie.Text = selKategorie
		
		cmbZinsanteil.Items.Add("Nichts andrucken")
		cmbZinsanteil.Items.Add("Variante Abzinsung")
		cmbZinsanteil.Items.Add("Variante Vorjahr")
		' Options are restored from user settings; the page-number combo receives only the stored
		' value as its item.
		With My.Settings
			chkGetrennt.Checked = .crxGetrennt
			chkJeMandant.Checked = .crxJeMandant
			chkDruckDatum.Checked = .crxDruckdatum
			cmbCRXSeitenzahl.Items.Add(.crxSeitenzahlen)
			cmbCRXSeitenzahl.Text = .crxSeitenzahlen
			chkBeihilfe.Checked = .crxBeihilfe
			chkBarwerte.Checked = .useBarwerte
			txtAnzJahre.Text = .anzTwZeilen
			cmbZinsanteil.Text = .printZinsausweis
		End With
		
		' These fields feed the later fill_report calls in toPrinter, toPDF and toXLS, so
		' initExport runs before them.
		kategorie = selKategorie
		personenIDs = selPersonenIds
		' Me. is needed because the parameter has the same name as the field.
		Me.mdsPersonen = mdsPersonen
		status.Text = ""
		
		' The two boxes are prefilled for AddFilter, which reads them when the report has a Person
		' table.
		txtFilter1.Text = zus1
		txtFilter2.Text = zus2
	End Sub
	
End Class
