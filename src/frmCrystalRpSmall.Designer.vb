Partial Class frmCrystalRpSmall
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim HelpProvider1 As System.Windows.Forms.HelpProvider
        Dim labanzj As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
        Dim pnlDrucken As System.Windows.Forms.Panel
        Dim PrintDocument2 As System.Drawing.Printing.PrintDocument
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCrystalRpSmall))
        Me.tabCrx = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdVorschau = New System.Windows.Forms.Button
        Me.cmbKategorie = New System.Windows.Forms.ComboBox
        Me.cmbReports = New System.Windows.Forms.ComboBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.cmdDeckblatt = New System.Windows.Forms.Button
        Me.cmbDeckblatt = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblVarianteAbzinsung = New System.Windows.Forms.Label
        Me.cmbZinsanteil = New System.Windows.Forms.ComboBox
        Me.txtAnzJahre = New System.Windows.Forms.TextBox
        Me.chkBarwerte = New System.Windows.Forms.CheckBox
        Me.chkDruckDatum = New System.Windows.Forms.CheckBox
        Me.cmbCRXSeitenzahl = New System.Windows.Forms.ComboBox
        Me.chkBeihilfe = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkJeMandant = New System.Windows.Forms.CheckBox
        Me.chkGetrennt = New System.Windows.Forms.CheckBox
        Me.pnlFilter = New System.Windows.Forms.GroupBox
        Me.lblFilter1 = New System.Windows.Forms.Label
        Me.txtFilter1 = New System.Windows.Forms.TextBox
        Me.lblFilter2 = New System.Windows.Forms.Label
        Me.txtFilter2 = New System.Windows.Forms.TextBox
        Me.rptViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.status = New System.Windows.Forms.ToolStripStatusLabel
        Me.cmdArchive = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        pnlDrucken = New System.Windows.Forms.Panel
        Label1 = New System.Windows.Forms.Label
        Label4 = New System.Windows.Forms.Label
        labanzj = New System.Windows.Forms.Label
        Label3 = New System.Windows.Forms.Label
        Label2 = New System.Windows.Forms.Label
        PrintDocument2 = New System.Drawing.Printing.PrintDocument
        PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        HelpProvider1 = New System.Windows.Forms.HelpProvider
        Dim StatusStrip1 As System.Windows.Forms.StatusStrip = New System.Windows.Forms.StatusStrip
        pnlDrucken.SuspendLayout()
        Me.tabCrx.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnlFilter.SuspendLayout()
        StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDrucken
        '
        pnlDrucken.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        pnlDrucken.CausesValidation = False
        pnlDrucken.Controls.Add(Me.tabCrx)
        pnlDrucken.Controls.Add(Me.GroupBox4)
        pnlDrucken.Controls.Add(Me.GroupBox3)
        pnlDrucken.Controls.Add(Me.pnlFilter)
        HelpProvider1.SetHelpKeyword(pnlDrucken, "79")
        HelpProvider1.SetHelpNavigator(pnlDrucken, System.Windows.Forms.HelpNavigator.TopicId)
        pnlDrucken.Location = New System.Drawing.Point(2, 1)
        pnlDrucken.Name = "pnlDrucken"
        HelpProvider1.SetShowHelp(pnlDrucken, True)
        pnlDrucken.Size = New System.Drawing.Size(218, 686)
        pnlDrucken.TabIndex = 1
        '
        'tabCrx
        '
        Me.tabCrx.Controls.Add(Me.TabPage1)
        Me.tabCrx.Controls.Add(Me.TabPage2)
        Me.tabCrx.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabCrx.Location = New System.Drawing.Point(3, 3)
        Me.tabCrx.Name = "tabCrx"
        Me.tabCrx.SelectedIndex = 0
        Me.tabCrx.Size = New System.Drawing.Size(215, 165)
        Me.tabCrx.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.cmdVorschau)
        Me.TabPage1.Controls.Add(Me.cmbKategorie)
        Me.TabPage1.Controls.Add(Label1)
        Me.TabPage1.Controls.Add(Me.cmbReports)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(207, 138)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Vorschau"
        '
        'cmdVorschau
        '
        Me.cmdVorschau.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdVorschau.Location = New System.Drawing.Point(7, 94)
        Me.cmdVorschau.Name = "cmdVorschau"
        Me.cmdVorschau.Size = New System.Drawing.Size(192, 29)
        Me.cmdVorschau.TabIndex = 2
        Me.cmdVorschau.Text = "&Druckvorschau"
        Me.cmdVorschau.UseVisualStyleBackColor = True
        '
        'cmbKategorie
        '
        Me.cmbKategorie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbKategorie.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbKategorie.CausesValidation = False
        Me.cmbKategorie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKategorie.DropDownWidth = 71
        Me.cmbKategorie.FormattingEnabled = True
        Me.cmbKategorie.Location = New System.Drawing.Point(7, 16)
        Me.cmbKategorie.Name = "cmbKategorie"
        Me.cmbKategorie.Size = New System.Drawing.Size(91, 22)
        Me.cmbKategorie.TabIndex = 0
        '
        'Label1
        '
        Label1.Location = New System.Drawing.Point(4, 40)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(125, 21)
        Label1.TabIndex = 2
        Label1.Text = "Bericht / Liste"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbReports
        '
        Me.cmbReports.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbReports.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbReports.CausesValidation = False
        Me.cmbReports.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReports.DropDownWidth = 250
        Me.cmbReports.FormattingEnabled = True
        Me.cmbReports.Location = New System.Drawing.Point(7, 64)
        Me.cmbReports.MaxDropDownItems = 50
        Me.cmbReports.Name = "cmbReports"
        Me.cmbReports.Size = New System.Drawing.Size(192, 22)
        Me.cmbReports.Sorted = True
        Me.cmbReports.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Label4)
        Me.TabPage2.Controls.Add(Me.cmdDeckblatt)
        Me.TabPage2.Controls.Add(Me.cmbDeckblatt)
        HelpProvider1.SetHelpKeyword(Me.TabPage2, "141")
        HelpProvider1.SetHelpNavigator(Me.TabPage2, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        HelpProvider1.SetShowHelp(Me.TabPage2, True)
        Me.TabPage2.Size = New System.Drawing.Size(207, 138)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Deckblatt"
        '
        'Label4
        '
        Label4.Location = New System.Drawing.Point(4, 40)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(125, 21)
        Label4.TabIndex = 3
        Label4.Text = "Deckblatt"
        Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDeckblatt
        '
        Me.cmdDeckblatt.FlatStyle = System.Windows.Forms.FlatStyle.System
        HelpProvider1.SetHelpKeyword(Me.cmdDeckblatt, "141")
        HelpProvider1.SetHelpNavigator(Me.cmdDeckblatt, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmdDeckblatt.Location = New System.Drawing.Point(7, 94)
        Me.cmdDeckblatt.Name = "cmdDeckblatt"
        HelpProvider1.SetShowHelp(Me.cmdDeckblatt, True)
        Me.cmdDeckblatt.Size = New System.Drawing.Size(192, 29)
        Me.cmdDeckblatt.TabIndex = 1
        Me.cmdDeckblatt.Text = "&Druckvorschau"
        Me.cmdDeckblatt.UseVisualStyleBackColor = True
        '
        'cmbDeckblatt
        '
        Me.cmbDeckblatt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbDeckblatt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDeckblatt.CausesValidation = False
        Me.cmbDeckblatt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDeckblatt.DropDownWidth = 200
        Me.cmbDeckblatt.FormattingEnabled = True
        HelpProvider1.SetHelpKeyword(Me.cmbDeckblatt, "141")
        HelpProvider1.SetHelpNavigator(Me.cmbDeckblatt, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmbDeckblatt.Location = New System.Drawing.Point(7, 64)
        Me.cmbDeckblatt.MaxDropDownItems = 50
        Me.cmbDeckblatt.Name = "cmbDeckblatt"
        HelpProvider1.SetShowHelp(Me.cmbDeckblatt, True)
        Me.cmbDeckblatt.Size = New System.Drawing.Size(192, 22)
        Me.cmbDeckblatt.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblVarianteAbzinsung)
        Me.GroupBox4.Controls.Add(Me.cmbZinsanteil)
        Me.GroupBox4.Controls.Add(Me.txtAnzJahre)
        Me.GroupBox4.Controls.Add(labanzj)
        Me.GroupBox4.Controls.Add(Label3)
        Me.GroupBox4.Controls.Add(Me.chkBarwerte)
        Me.GroupBox4.Controls.Add(Me.chkDruckDatum)
        Me.GroupBox4.Controls.Add(Me.cmbCRXSeitenzahl)
        Me.GroupBox4.Controls.Add(Me.chkBeihilfe)
        Me.GroupBox4.Controls.Add(Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 272)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(210, 227)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Weitere Angaben"
        '
        'lblVarianteAbzinsung
        '
        Me.lblVarianteAbzinsung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVarianteAbzinsung.Location = New System.Drawing.Point(90, 194)
        Me.lblVarianteAbzinsung.Name = "lblVarianteAbzinsung"
        Me.lblVarianteAbzinsung.Size = New System.Drawing.Size(105, 21)
        Me.lblVarianteAbzinsung.TabIndex = 40
        Me.lblVarianteAbzinsung.Text = "Variante Abzinsung"
        Me.lblVarianteAbzinsung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVarianteAbzinsung.Visible = False
        '
        'cmbZinsanteil
        '
        Me.cmbZinsanteil.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbZinsanteil.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbZinsanteil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        HelpProvider1.SetHelpKeyword(Me.cmbZinsanteil, "140")
        HelpProvider1.SetHelpNavigator(Me.cmbZinsanteil, System.Windows.Forms.HelpNavigator.TopicId)
        Me.cmbZinsanteil.Location = New System.Drawing.Point(75, 194)
        Me.cmbZinsanteil.Name = "cmbZinsanteil"
        HelpProvider1.SetShowHelp(Me.cmbZinsanteil, True)
        Me.cmbZinsanteil.Size = New System.Drawing.Size(120, 21)
        Me.cmbZinsanteil.TabIndex = 2
        '
        'txtAnzJahre
        '
        HelpProvider1.SetHelpKeyword(Me.txtAnzJahre, "71")
        HelpProvider1.SetHelpNavigator(Me.txtAnzJahre, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtAnzJahre.Location = New System.Drawing.Point(162, 140)
        Me.txtAnzJahre.MaxLength = 3
        Me.txtAnzJahre.Name = "txtAnzJahre"
        HelpProvider1.SetShowHelp(Me.txtAnzJahre, True)
        Me.txtAnzJahre.Size = New System.Drawing.Size(33, 21)
        Me.txtAnzJahre.TabIndex = 6
        Me.txtAnzJahre.WordWrap = False
        '
        'labanzj
        '
        labanzj.Location = New System.Drawing.Point(7, 139)
        labanzj.Name = "labanzj"
        labanzj.Size = New System.Drawing.Size(149, 21)
        labanzj.TabIndex = 5
        labanzj.Text = "Anzahl Teilwertzeilen"
        labanzj.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Label3.Location = New System.Drawing.Point(7, 170)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(188, 21)
        Label3.TabIndex = 39
        Label3.Text = "Zinsanteil für § 277 Abs. 5 HGB"
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkBarwerte
        '
        Me.chkBarwerte.CausesValidation = False
        Me.chkBarwerte.Location = New System.Drawing.Point(6, 110)
        Me.chkBarwerte.Name = "chkBarwerte"
        Me.chkBarwerte.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkBarwerte.Size = New System.Drawing.Size(185, 24)
        Me.chkBarwerte.TabIndex = 4
        Me.chkBarwerte.Text = "Barwerte verwenden"
        Me.chkBarwerte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBarwerte.UseVisualStyleBackColor = True
        '
        'chkDruckDatum
        '
        Me.chkDruckDatum.CausesValidation = False
        Me.chkDruckDatum.Location = New System.Drawing.Point(6, 23)
        Me.chkDruckDatum.Name = "chkDruckDatum"
        Me.chkDruckDatum.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDruckDatum.Size = New System.Drawing.Size(185, 24)
        Me.chkDruckDatum.TabIndex = 0
        Me.chkDruckDatum.Text = "Druckdatum"
        Me.chkDruckDatum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDruckDatum.UseVisualStyleBackColor = True
        '
        'cmbCRXSeitenzahl
        '
        Me.cmbCRXSeitenzahl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbCRXSeitenzahl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCRXSeitenzahl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCRXSeitenzahl.FormattingEnabled = True
        Me.cmbCRXSeitenzahl.Items.AddRange(New Object() {"Unterdrücken", "Fortlaufend", "je Mandant"})
        Me.cmbCRXSeitenzahl.Location = New System.Drawing.Point(103, 53)
        Me.cmbCRXSeitenzahl.Name = "cmbCRXSeitenzahl"
        Me.cmbCRXSeitenzahl.Size = New System.Drawing.Size(92, 21)
        Me.cmbCRXSeitenzahl.TabIndex = 1
        '
        'chkBeihilfe
        '
        Me.chkBeihilfe.CausesValidation = False
        Me.chkBeihilfe.Location = New System.Drawing.Point(6, 80)
        Me.chkBeihilfe.Name = "chkBeihilfe"
        Me.chkBeihilfe.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkBeihilfe.Size = New System.Drawing.Size(185, 24)
        Me.chkBeihilfe.TabIndex = 3
        Me.chkBeihilfe.Text = "Beihilfe anzeigen"
        Me.chkBeihilfe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBeihilfe.UseVisualStyleBackColor = True
        Me.chkBeihilfe.Visible = False
        '
        'Label2
        '
        Label2.Location = New System.Drawing.Point(7, 53)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(96, 21)
        Label2.TabIndex = 3
        Label2.Text = "Seitenzahlen"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkJeMandant)
        Me.GroupBox3.Controls.Add(Me.chkGetrennt)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 174)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(210, 92)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Gruppierung"
        '
        'chkJeMandant
        '
        Me.chkJeMandant.Checked = True
        Me.chkJeMandant.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkJeMandant.Location = New System.Drawing.Point(6, 61)
        Me.chkJeMandant.Name = "chkJeMandant"
        Me.chkJeMandant.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkJeMandant.Size = New System.Drawing.Size(185, 24)
        Me.chkJeMandant.TabIndex = 2
        Me.chkJeMandant.Text = "je Mandant getrennt"
        Me.chkJeMandant.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.chkJeMandant, "Nach Personengruppen getrennt anzeigen")
        Me.chkJeMandant.UseVisualStyleBackColor = True
        '
        'chkGetrennt
        '
        Me.chkGetrennt.Location = New System.Drawing.Point(6, 20)
        Me.chkGetrennt.Name = "chkGetrennt"
        Me.chkGetrennt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkGetrennt.Size = New System.Drawing.Size(185, 35)
        Me.chkGetrennt.TabIndex = 0
        Me.chkGetrennt.Text = "Nach Personengruppen getrennt anzeigen"
        Me.chkGetrennt.UseVisualStyleBackColor = True
        '
        'pnlFilter
        '
        Me.pnlFilter.Controls.Add(Me.lblFilter1)
        Me.pnlFilter.Controls.Add(Me.txtFilter1)
        Me.pnlFilter.Controls.Add(Me.lblFilter2)
        Me.pnlFilter.Controls.Add(Me.txtFilter2)
        Me.pnlFilter.Location = New System.Drawing.Point(3, 505)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(210, 131)
        Me.pnlFilter.TabIndex = 3
        Me.pnlFilter.TabStop = False
        Me.pnlFilter.Text = "Filter"
        '
        'lblFilter1
        '
        Me.lblFilter1.Location = New System.Drawing.Point(9, 15)
        Me.lblFilter1.Name = "lblFilter1"
        Me.lblFilter1.Size = New System.Drawing.Size(186, 21)
        Me.lblFilter1.TabIndex = 2
        Me.lblFilter1.Text = "Filter"
        Me.lblFilter1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFilter1
        '
        HelpProvider1.SetHelpKeyword(Me.txtFilter1, "79")
        HelpProvider1.SetHelpNavigator(Me.txtFilter1, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtFilter1.Location = New System.Drawing.Point(12, 39)
        Me.txtFilter1.Name = "txtFilter1"
        HelpProvider1.SetShowHelp(Me.txtFilter1, True)
        Me.txtFilter1.Size = New System.Drawing.Size(163, 21)
        Me.txtFilter1.TabIndex = 0
        '
        'lblFilter2
        '
        Me.lblFilter2.Location = New System.Drawing.Point(9, 72)
        Me.lblFilter2.Name = "lblFilter2"
        Me.lblFilter2.Size = New System.Drawing.Size(186, 21)
        Me.lblFilter2.TabIndex = 6
        Me.lblFilter2.Text = "Filter"
        Me.lblFilter2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFilter2
        '
        HelpProvider1.SetHelpKeyword(Me.txtFilter2, "79")
        HelpProvider1.SetHelpNavigator(Me.txtFilter2, System.Windows.Forms.HelpNavigator.TopicId)
        Me.txtFilter2.Location = New System.Drawing.Point(12, 96)
        Me.txtFilter2.Name = "txtFilter2"
        HelpProvider1.SetShowHelp(Me.txtFilter2, True)
        Me.txtFilter2.Size = New System.Drawing.Size(163, 21)
        Me.txtFilter2.TabIndex = 1
        '
        'PageSetupDialog1
        '
        PageSetupDialog1.ShowNetwork = False
        '
        'HelpProvider1
        '
        HelpProvider1.HelpNamespace = "HPR 5.chm"
        '
        'rptViewer
        '
        Me.rptViewer.ActiveViewIndex = -1
        Me.rptViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rptViewer.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.rptViewer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rptViewer.CausesValidation = False
        Me.rptViewer.ForeColor = System.Drawing.SystemColors.ControlText
        HelpProvider1.SetHelpKeyword(Me.rptViewer, "79")
        HelpProvider1.SetHelpNavigator(Me.rptViewer, System.Windows.Forms.HelpNavigator.TopicId)
        Me.rptViewer.Location = New System.Drawing.Point(221, 1)
        Me.rptViewer.Name = "rptViewer"
        Me.rptViewer.SelectionFormula = ""
        Me.rptViewer.ShowCloseButton = False
        Me.rptViewer.ShowGroupTreeButton = False
        HelpProvider1.SetShowHelp(Me.rptViewer, True)
        Me.rptViewer.Size = New System.Drawing.Size(1052, 711)
        Me.rptViewer.TabIndex = 0
        Me.rptViewer.ViewTimeSelectionFormula = ""
        '
        'StatusStrip1
        '
        StatusStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        StatusStrip1.AutoSize = False
        StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.status})
        StatusStrip1.Location = New System.Drawing.Point(0, 694)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Size = New System.Drawing.Size(268, 18)
        StatusStrip1.TabIndex = 2
        StatusStrip1.Text = "StatusStrip1"
        '
        'status
        '
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(253, 13)
        Me.status.Spring = True
        '
        'cmdArchive
        '
        Me.cmdArchive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArchive.BackColor = System.Drawing.Color.Transparent
        Me.cmdArchive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdArchive.Location = New System.Drawing.Point(1198, 2)
        Me.cmdArchive.Name = "cmdArchive"
        Me.cmdArchive.Size = New System.Drawing.Size(73, 25)
        Me.cmdArchive.TabIndex = 4
        Me.cmdArchive.Text = "&Archivieren"
        Me.ToolTip1.SetToolTip(Me.cmdArchive, "Archivieren in el. Akte")
        Me.cmdArchive.UseVisualStyleBackColor = False
        '
        'frmCrystalRpSmall
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1273, 712)
        Me.Controls.Add(Me.cmdArchive)
        Me.Controls.Add(pnlDrucken)
        Me.Controls.Add(Me.rptViewer)
        Me.Controls.Add(StatusStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCrystalRpSmall"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCrystalRp"
        pnlDrucken.ResumeLayout(False)
        Me.tabCrx.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlFilter.PerformLayout()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
