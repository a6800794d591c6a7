<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBestand
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim cmdSucheDirectory As System.Windows.Forms.Button
        Dim Label1 As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim GroupBox1 As System.Windows.Forms.GroupBox
        Dim Label3 As System.Windows.Forms.Label
        Dim labanzj As System.Windows.Forms.Label
        Dim Label9 As System.Windows.Forms.Label
        Dim cmdDatenbankSuchen As System.Windows.Forms.Button
        Dim lblDatenbank As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBestand))
        Dim lblBenutzerFirma As System.Windows.Forms.Label
        Dim lblBenutzerName As System.Windows.Forms.Label
        Dim Label44 As System.Windows.Forms.Label
        Dim lblLicenceCaption As System.Windows.Forms.Label
        Me.chkAnonymisieren = New System.Windows.Forms.CheckBox()
        Me.cmbCRXSeitenzahl = New System.Windows.Forms.ComboBox()
        Me.chkGetrennt = New System.Windows.Forms.CheckBox()
        Me.chkDruckDatum = New System.Windows.Forms.CheckBox()
        Me.chkBeihilfe = New System.Windows.Forms.CheckBox()
        Me.txtAnzJahre = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusStripInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pgbar = New System.Windows.Forms.ToolStripProgressBar()
        Me.statusbar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStripDatenbank = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlLizenz = New System.Windows.Forms.Panel()
        Me.pnlLicence = New System.Windows.Forms.Panel()
        Me.lblLicenceDescription = New System.Windows.Forms.Label()
        Me.txtBenutzerFirma = New System.Windows.Forms.TextBox()
        Me.txtLicence = New System.Windows.Forms.TextBox()
        Me.txtBenutzerName = New System.Windows.Forms.TextBox()
        Me.btnLicenceCancel = New System.Windows.Forms.Button()
        Me.btnLicenceOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtExpoPfad = New System.Windows.Forms.TextBox()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.txtBerechnungsstichtag = New System.Windows.Forms.TextBox()
        Me.pnlAusgabe = New System.Windows.Forms.GroupBox()
        Me.cmbReports = New System.Windows.Forms.ComboBox()
        Me.chkPDF = New System.Windows.Forms.CheckBox()
        Me.chkXLS = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkStichtagAsFolder = New System.Windows.Forms.CheckBox()
        Me.chkUmlaute = New System.Windows.Forms.CheckBox()
        Me.lblFilename = New System.Windows.Forms.TextBox()
        Me.chkAufteilenMandant = New System.Windows.Forms.CheckBox()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDatenbank = New System.Windows.Forms.TextBox()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuProgramm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLizenz = New System.Windows.Forms.ToolStripMenuItem()
        lblBenutzerFirma = New System.Windows.Forms.Label()
        lblBenutzerName = New System.Windows.Forms.Label()
        Label44 = New System.Windows.Forms.Label()
        lblLicenceCaption = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        cmdSucheDirectory = New System.Windows.Forms.Button()
        Label2 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        Label3 = New System.Windows.Forms.Label()
        labanzj = New System.Windows.Forms.Label()
        Label9 = New System.Windows.Forms.Label()
        cmdDatenbankSuchen = New System.Windows.Forms.Button()
        lblDatenbank = New System.Windows.Forms.Label()
        GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.pnlLizenz.SuspendLayout()
        Me.pnlLicence.SuspendLayout()
        Me.pnlAusgabe.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblBenutzerFirma
        '
        lblBenutzerFirma.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblBenutzerFirma.Location = New System.Drawing.Point(28, 104)
        lblBenutzerFirma.Name = "lblBenutzerFirma"
        lblBenutzerFirma.Size = New System.Drawing.Size(123, 20)
        lblBenutzerFirma.TabIndex = 7
        lblBenutzerFirma.Text = "Firma:"
        lblBenutzerFirma.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBenutzerName
        '
        lblBenutzerName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblBenutzerName.Location = New System.Drawing.Point(28, 82)
        lblBenutzerName.Name = "lblBenutzerName"
        lblBenutzerName.Size = New System.Drawing.Size(115, 20)
        lblBenutzerName.TabIndex = 0
        lblBenutzerName.Text = "Benutzername:"
        lblBenutzerName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label44.Location = New System.Drawing.Point(28, 60)
        Label44.Name = "Label44"
        Label44.Size = New System.Drawing.Size(112, 20)
        Label44.TabIndex = 2
        Label44.Text = "Lizenznummer:"
        Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLicenceCaption
        '
        lblLicenceCaption.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblLicenceCaption.Location = New System.Drawing.Point(18, 9)
        lblLicenceCaption.Name = "lblLicenceCaption"
        lblLicenceCaption.Size = New System.Drawing.Size(377, 23)
        lblLicenceCaption.TabIndex = 0
        lblLicenceCaption.Text = "Eingabe der Lizenz für ExportBaustein"
        '
        'Label1
        '
        Label1.Location = New System.Drawing.Point(29, 64)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(142, 13)
        Label1.TabIndex = 5
        Label1.Text = "Verzeichnis Ausgabe"
        '
        'cmdSucheDirectory
        '
        cmdSucheDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdSucheDirectory.CausesValidation = False
        cmdSucheDirectory.DialogResult = System.Windows.Forms.DialogResult.Cancel
        cmdSucheDirectory.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdSucheDirectory.Image = CType(resources.GetObject("cmdSucheDirectory.Image"), System.Drawing.Image)
        cmdSucheDirectory.Location = New System.Drawing.Point(495, 79)
        cmdSucheDirectory.Name = "cmdSucheDirectory"
        cmdSucheDirectory.Size = New System.Drawing.Size(25, 24)
        cmdSucheDirectory.TabIndex = 3
        cmdSucheDirectory.Text = "..."
        cmdSucheDirectory.UseVisualStyleBackColor = True
        AddHandler cmdSucheDirectory.Click, AddressOf Me.cmdSucheDirectory_Click
        '
        'Label2
        '
        Label2.Location = New System.Drawing.Point(29, 115)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(142, 13)
        Label2.TabIndex = 7
        Label2.Text = "Berechnungsstichtag"
        '
        'Label4
        '
        Label4.Location = New System.Drawing.Point(13, 17)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(125, 21)
        Label4.TabIndex = 11
        Label4.Text = "Bericht / Liste"
        Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        GroupBox1.Controls.Add(Me.chkAnonymisieren)
        GroupBox1.Controls.Add(Me.cmbCRXSeitenzahl)
        GroupBox1.Controls.Add(Me.chkGetrennt)
        GroupBox1.Controls.Add(Me.chkDruckDatum)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(labanzj)
        GroupBox1.Controls.Add(Me.chkBeihilfe)
        GroupBox1.Controls.Add(Me.txtAnzJahre)
        GroupBox1.Location = New System.Drawing.Point(271, 184)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(248, 246)
        GroupBox1.TabIndex = 6
        GroupBox1.TabStop = False
        GroupBox1.Text = "Druckeinstellung"
        '
        'chkAnonymisieren
        '
        Me.chkAnonymisieren.CausesValidation = False
        Me.chkAnonymisieren.Location = New System.Drawing.Point(12, 164)
        Me.chkAnonymisieren.Name = "chkAnonymisieren"
        Me.chkAnonymisieren.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkAnonymisieren.Size = New System.Drawing.Size(200, 24)
        Me.chkAnonymisieren.TabIndex = 17
        Me.chkAnonymisieren.Text = "Anonymisieren"
        Me.chkAnonymisieren.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAnonymisieren.UseVisualStyleBackColor = True
        '
        'cmbCRXSeitenzahl
        '
        Me.cmbCRXSeitenzahl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbCRXSeitenzahl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCRXSeitenzahl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCRXSeitenzahl.FormattingEnabled = True
        Me.cmbCRXSeitenzahl.Items.AddRange(New Object() {"Unterdrücken", "Fortlaufend"})
        Me.cmbCRXSeitenzahl.Location = New System.Drawing.Point(122, 89)
        Me.cmbCRXSeitenzahl.Name = "cmbCRXSeitenzahl"
        Me.cmbCRXSeitenzahl.Size = New System.Drawing.Size(90, 21)
        Me.cmbCRXSeitenzahl.TabIndex = 2
        '
        'chkGetrennt
        '
        Me.chkGetrennt.Location = New System.Drawing.Point(12, 23)
        Me.chkGetrennt.Name = "chkGetrennt"
        Me.chkGetrennt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkGetrennt.Size = New System.Drawing.Size(200, 35)
        Me.chkGetrennt.TabIndex = 0
        Me.chkGetrennt.Text = "Nach Personengruppen getrennt anzeigen"
        Me.chkGetrennt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGetrennt.UseVisualStyleBackColor = True
        '
        'chkDruckDatum
        '
        Me.chkDruckDatum.CausesValidation = False
        Me.chkDruckDatum.Location = New System.Drawing.Point(12, 64)
        Me.chkDruckDatum.Name = "chkDruckDatum"
        Me.chkDruckDatum.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDruckDatum.Size = New System.Drawing.Size(200, 24)
        Me.chkDruckDatum.TabIndex = 1
        Me.chkDruckDatum.Text = "Druckdatum"
        Me.chkDruckDatum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDruckDatum.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Label3.Location = New System.Drawing.Point(13, 86)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(68, 24)
        Label3.TabIndex = 13
        Label3.Text = "Seitenzahlen"
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labanzj
        '
        labanzj.Location = New System.Drawing.Point(13, 141)
        labanzj.Name = "labanzj"
        labanzj.Size = New System.Drawing.Size(107, 24)
        labanzj.TabIndex = 16
        labanzj.Text = "Anzahl Teilwertzeilen"
        labanzj.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkBeihilfe
        '
        Me.chkBeihilfe.CausesValidation = False
        Me.chkBeihilfe.Location = New System.Drawing.Point(12, 112)
        Me.chkBeihilfe.Name = "chkBeihilfe"
        Me.chkBeihilfe.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkBeihilfe.Size = New System.Drawing.Size(200, 24)
        Me.chkBeihilfe.TabIndex = 3
        Me.chkBeihilfe.Text = "Beihilfe anzeigen"
        Me.chkBeihilfe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBeihilfe.UseVisualStyleBackColor = True
        '
        'txtAnzJahre
        '
        Me.txtAnzJahre.Location = New System.Drawing.Point(179, 137)
        Me.txtAnzJahre.MaxLength = 3
        Me.txtAnzJahre.Name = "txtAnzJahre"
        Me.txtAnzJahre.Size = New System.Drawing.Size(33, 21)
        Me.txtAnzJahre.TabIndex = 5
        Me.txtAnzJahre.WordWrap = False
        '
        'Label9
        '
        Label9.Location = New System.Drawing.Point(14, 155)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(149, 21)
        Label9.TabIndex = 24
        Label9.Text = "Beispiel Dateiname"
        Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDatenbankSuchen
        '
        cmdDatenbankSuchen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        cmdDatenbankSuchen.CausesValidation = False
        cmdDatenbankSuchen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        cmdDatenbankSuchen.FlatStyle = System.Windows.Forms.FlatStyle.System
        cmdDatenbankSuchen.Image = CType(resources.GetObject("cmdDatenbankSuchen.Image"), System.Drawing.Image)
        cmdDatenbankSuchen.Location = New System.Drawing.Point(495, 27)
        cmdDatenbankSuchen.Name = "cmdDatenbankSuchen"
        cmdDatenbankSuchen.Size = New System.Drawing.Size(25, 24)
        cmdDatenbankSuchen.TabIndex = 1
        cmdDatenbankSuchen.Text = "..."
        cmdDatenbankSuchen.UseVisualStyleBackColor = True
        AddHandler cmdDatenbankSuchen.Click, AddressOf Me.cmdDatenbankSuchen_Click
        '
        'lblDatenbank
        '
        lblDatenbank.Location = New System.Drawing.Point(29, 12)
        lblDatenbank.Name = "lblDatenbank"
        lblDatenbank.Size = New System.Drawing.Size(142, 13)
        lblDatenbank.TabIndex = 2
        lblDatenbank.Text = "Datenbank"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusStripInfo, Me.pgbar, Me.statusbar, Me.StatusStripDatenbank})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 662)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(542, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusStripInfo
        '
        Me.StatusStripInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusStripInfo.Name = "StatusStripInfo"
        Me.StatusStripInfo.Size = New System.Drawing.Size(164, 17)
        Me.StatusStripInfo.Text = "Export Baustein wird gestartet"
        Me.StatusStripInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pgbar
        '
        Me.pgbar.Name = "pgbar"
        Me.pgbar.Size = New System.Drawing.Size(200, 19)
        Me.pgbar.Visible = False
        '
        'statusbar
        '
        Me.statusbar.Name = "statusbar"
        Me.statusbar.Size = New System.Drawing.Size(363, 17)
        Me.statusbar.Spring = True
        Me.statusbar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusStripDatenbank
        '
        Me.StatusStripDatenbank.Name = "StatusStripDatenbank"
        Me.StatusStripDatenbank.Size = New System.Drawing.Size(0, 17)
        '
        'pnlLizenz
        '
        Me.pnlLizenz.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlLizenz.Controls.Add(Me.pnlLicence)
        Me.pnlLizenz.Location = New System.Drawing.Point(192, 27)
        Me.pnlLizenz.Name = "pnlLizenz"
        Me.pnlLizenz.Size = New System.Drawing.Size(542, 645)
        Me.pnlLizenz.TabIndex = 20
        Me.pnlLizenz.Visible = False
        '
        'pnlLicence
        '
        Me.pnlLicence.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlLicence.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pnlLicence.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLicence.CausesValidation = False
        Me.pnlLicence.Controls.Add(Me.lblLicenceDescription)
        Me.pnlLicence.Controls.Add(Me.txtBenutzerFirma)
        Me.pnlLicence.Controls.Add(Me.txtLicence)
        Me.pnlLicence.Controls.Add(Me.txtBenutzerName)
        Me.pnlLicence.Controls.Add(Me.btnLicenceCancel)
        Me.pnlLicence.Controls.Add(Me.btnLicenceOk)
        Me.pnlLicence.Controls.Add(lblBenutzerFirma)
        Me.pnlLicence.Controls.Add(lblBenutzerName)
        Me.pnlLicence.Controls.Add(Label44)
        Me.pnlLicence.Controls.Add(lblLicenceCaption)
        Me.pnlLicence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlLicence.Location = New System.Drawing.Point(66, 241)
        Me.pnlLicence.Name = "pnlLicence"
        Me.pnlLicence.Size = New System.Drawing.Size(401, 162)
        Me.pnlLicence.TabIndex = 1
        Me.pnlLicence.Tag = "Panel"
        '
        'lblLicenceDescription
        '
        Me.lblLicenceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenceDescription.Location = New System.Drawing.Point(13, 32)
        Me.lblLicenceDescription.Name = "lblLicenceDescription"
        Me.lblLicenceDescription.Size = New System.Drawing.Size(376, 26)
        Me.lblLicenceDescription.TabIndex = 8
        '
        'txtBenutzerFirma
        '
        Me.txtBenutzerFirma.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBenutzerFirma.Location = New System.Drawing.Point(111, 105)
        Me.txtBenutzerFirma.Name = "txtBenutzerFirma"
        Me.txtBenutzerFirma.Size = New System.Drawing.Size(278, 21)
        Me.txtBenutzerFirma.TabIndex = 2
        Me.txtBenutzerFirma.WordWrap = False
        '
        'txtLicence
        '
        Me.txtLicence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicence.Location = New System.Drawing.Point(111, 61)
        Me.txtLicence.Name = "txtLicence"
        Me.txtLicence.Size = New System.Drawing.Size(278, 21)
        Me.txtLicence.TabIndex = 0
        Me.txtLicence.WordWrap = False
        '
        'txtBenutzerName
        '
        Me.txtBenutzerName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBenutzerName.Location = New System.Drawing.Point(111, 83)
        Me.txtBenutzerName.MaxLength = 200
        Me.txtBenutzerName.Name = "txtBenutzerName"
        Me.txtBenutzerName.Size = New System.Drawing.Size(278, 21)
        Me.txtBenutzerName.TabIndex = 1
        Me.txtBenutzerName.WordWrap = False
        '
        'btnLicenceCancel
        '
        Me.btnLicenceCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLicenceCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLicenceCancel.Location = New System.Drawing.Point(304, 132)
        Me.btnLicenceCancel.Name = "btnLicenceCancel"
        Me.btnLicenceCancel.Size = New System.Drawing.Size(85, 24)
        Me.btnLicenceCancel.TabIndex = 4
        Me.btnLicenceCancel.Text = "&Abbrechen"
        Me.btnLicenceCancel.UseVisualStyleBackColor = True
        '
        'btnLicenceOk
        '
        Me.btnLicenceOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLicenceOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLicenceOk.Location = New System.Drawing.Point(213, 132)
        Me.btnLicenceOk.Name = "btnLicenceOk"
        Me.btnLicenceOk.Size = New System.Drawing.Size(85, 24)
        Me.btnLicenceOk.TabIndex = 3
        Me.btnLicenceOk.Text = "&OK"
        Me.btnLicenceOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(422, 627)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(97, 26)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Stop"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtExpoPfad
        '
        Me.txtExpoPfad.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExpoPfad.Location = New System.Drawing.Point(29, 80)
        Me.txtExpoPfad.Name = "txtExpoPfad"
        Me.txtExpoPfad.Size = New System.Drawing.Size(465, 21)
        Me.txtExpoPfad.TabIndex = 2
        '
        'cmdStart
        '
        Me.cmdStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStart.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdStart.Location = New System.Drawing.Point(422, 588)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(97, 26)
        Me.cmdStart.TabIndex = 8
        Me.cmdStart.Text = "Start"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'txtBerechnungsstichtag
        '
        Me.txtBerechnungsstichtag.Location = New System.Drawing.Point(29, 131)
        Me.txtBerechnungsstichtag.Name = "txtBerechnungsstichtag"
        Me.txtBerechnungsstichtag.ReadOnly = True
        Me.txtBerechnungsstichtag.Size = New System.Drawing.Size(103, 21)
        Me.txtBerechnungsstichtag.TabIndex = 6
        Me.txtBerechnungsstichtag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlAusgabe
        '
        Me.pnlAusgabe.Controls.Add(Label4)
        Me.pnlAusgabe.Controls.Add(Me.cmbReports)
        Me.pnlAusgabe.Controls.Add(Me.chkPDF)
        Me.pnlAusgabe.Controls.Add(Me.chkXLS)
        Me.pnlAusgabe.Location = New System.Drawing.Point(29, 184)
        Me.pnlAusgabe.Name = "pnlAusgabe"
        Me.pnlAusgabe.Size = New System.Drawing.Size(236, 246)
        Me.pnlAusgabe.TabIndex = 5
        Me.pnlAusgabe.TabStop = False
        Me.pnlAusgabe.Text = "Ausgabe"
        '
        'cmbReports
        '
        Me.cmbReports.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbReports.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbReports.CausesValidation = False
        Me.cmbReports.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReports.DropDownWidth = 200
        Me.cmbReports.FormattingEnabled = True
        Me.cmbReports.Location = New System.Drawing.Point(15, 41)
        Me.cmbReports.MaxDropDownItems = 50
        Me.cmbReports.Name = "cmbReports"
        Me.cmbReports.Size = New System.Drawing.Size(192, 21)
        Me.cmbReports.Sorted = True
        Me.cmbReports.TabIndex = 10
        '
        'chkPDF
        '
        Me.chkPDF.AutoSize = True
        Me.chkPDF.Location = New System.Drawing.Point(15, 68)
        Me.chkPDF.Name = "chkPDF"
        Me.chkPDF.Size = New System.Drawing.Size(45, 17)
        Me.chkPDF.TabIndex = 8
        Me.chkPDF.Text = "PDF"
        Me.chkPDF.UseVisualStyleBackColor = True
        '
        'chkXLS
        '
        Me.chkXLS.AutoSize = True
        Me.chkXLS.Location = New System.Drawing.Point(15, 91)
        Me.chkXLS.Name = "chkXLS"
        Me.chkXLS.Size = New System.Drawing.Size(43, 17)
        Me.chkXLS.TabIndex = 9
        Me.chkXLS.Text = "XLS"
        Me.chkXLS.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkStichtagAsFolder)
        Me.GroupBox2.Controls.Add(Me.chkUmlaute)
        Me.GroupBox2.Controls.Add(Me.lblFilename)
        Me.GroupBox2.Controls.Add(Label9)
        Me.GroupBox2.Controls.Add(Me.chkAufteilenMandant)
        Me.GroupBox2.Location = New System.Drawing.Point(29, 436)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(387, 183)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Aufteilen in mehrere Dateien"
        '
        'chkStichtagAsFolder
        '
        Me.chkStichtagAsFolder.AutoSize = True
        Me.chkStichtagAsFolder.Location = New System.Drawing.Point(15, 67)
        Me.chkStichtagAsFolder.Name = "chkStichtagAsFolder"
        Me.chkStichtagAsFolder.Size = New System.Drawing.Size(143, 17)
        Me.chkStichtagAsFolder.TabIndex = 27
        Me.chkStichtagAsFolder.Text = "Stichtag als Unterordner"
        Me.chkStichtagAsFolder.UseVisualStyleBackColor = True
        '
        'chkUmlaute
        '
        Me.chkUmlaute.AutoSize = True
        Me.chkUmlaute.Location = New System.Drawing.Point(15, 43)
        Me.chkUmlaute.Name = "chkUmlaute"
        Me.chkUmlaute.Size = New System.Drawing.Size(110, 17)
        Me.chkUmlaute.TabIndex = 26
        Me.chkUmlaute.Text = "Umlaute ersetzen"
        Me.chkUmlaute.UseVisualStyleBackColor = True
        '
        'lblFilename
        '
        Me.lblFilename.Location = New System.Drawing.Point(115, 156)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.ReadOnly = True
        Me.lblFilename.Size = New System.Drawing.Size(266, 21)
        Me.lblFilename.TabIndex = 5
        '
        'chkAufteilenMandant
        '
        Me.chkAufteilenMandant.AutoSize = True
        Me.chkAufteilenMandant.Location = New System.Drawing.Point(15, 20)
        Me.chkAufteilenMandant.Name = "chkAufteilenMandant"
        Me.chkAufteilenMandant.Size = New System.Drawing.Size(148, 17)
        Me.chkAufteilenMandant.TabIndex = 0
        Me.chkAufteilenMandant.Text = "Nach Mandanten trennen"
        Me.chkAufteilenMandant.UseVisualStyleBackColor = True
        '
        'cmdOpen
        '
        Me.cmdOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOpen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOpen.Enabled = False
        Me.cmdOpen.Location = New System.Drawing.Point(423, 109)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(97, 26)
        Me.cmdOpen.TabIndex = 4
        Me.cmdOpen.Text = "Pfad öffnen"
        Me.cmdOpen.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(161, 155)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(358, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Integrated Security=SSPI;Data Source=localhost;Initial Catalog=HPR_2;"
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(46, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(769, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Provider=Microsoft.Jet.Oledb.4.0;Data Source=C:\Eigene Dateien\HPR\Kostenzuordnung" &
    "\bin\Debug\HPR5_2014.mdb;Jet OLEDB:Database Password=<password>"
        Me.Label8.Visible = False
        '
        'txtDatenbank
        '
        Me.txtDatenbank.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatenbank.Location = New System.Drawing.Point(29, 28)
        Me.txtDatenbank.Name = "txtDatenbank"
        Me.txtDatenbank.Size = New System.Drawing.Size(465, 21)
        Me.txtDatenbank.TabIndex = 0
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.Controls.Add(Me.txtDatenbank)
        Me.pnlMain.Controls.Add(Me.Label8)
        Me.pnlMain.Controls.Add(lblDatenbank)
        Me.pnlMain.Controls.Add(cmdDatenbankSuchen)
        Me.pnlMain.Controls.Add(Me.Label7)
        Me.pnlMain.Controls.Add(Me.cmdOpen)
        Me.pnlMain.Controls.Add(Me.GroupBox2)
        Me.pnlMain.Controls.Add(GroupBox1)
        Me.pnlMain.Controls.Add(Me.pnlAusgabe)
        Me.pnlMain.Controls.Add(Label2)
        Me.pnlMain.Controls.Add(Me.txtBerechnungsstichtag)
        Me.pnlMain.Controls.Add(Me.cmdStart)
        Me.pnlMain.Controls.Add(cmdSucheDirectory)
        Me.pnlMain.Controls.Add(Label1)
        Me.pnlMain.Controls.Add(Me.txtExpoPfad)
        Me.pnlMain.Location = New System.Drawing.Point(0, 49)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(530, 620)
        Me.pnlMain.TabIndex = 11
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProgramm, Me.mnuExport, Me.mnuLizenz})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(542, 24)
        Me.MenuStrip1.TabIndex = 21
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuProgramm
        '
        Me.mnuProgramm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBeenden})
        Me.mnuProgramm.Name = "mnuProgramm"
        Me.mnuProgramm.Size = New System.Drawing.Size(76, 20)
        Me.mnuProgramm.Text = "Programm"
        '
        'mnuBeenden
        '
        Me.mnuBeenden.Name = "mnuBeenden"
        Me.mnuBeenden.Size = New System.Drawing.Size(120, 22)
        Me.mnuBeenden.Text = "Beenden"
        '
        'mnuExport
        '
        Me.mnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportStart})
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(53, 20)
        Me.mnuExport.Text = "Export"
        '
        'mnuExportStart
        '
        Me.mnuExportStart.Name = "mnuExportStart"
        Me.mnuExportStart.Size = New System.Drawing.Size(98, 22)
        Me.mnuExportStart.Text = "Start"
        '
        'mnuLizenz
        '
        Me.mnuLizenz.Name = "mnuLizenz"
        Me.mnuLizenz.Size = New System.Drawing.Size(51, 20)
        Me.mnuLizenz.Text = "Lizenz"
        '
        'frmBestand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(542, 684)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pnlLizenz)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBestand"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HPR Export Baustein"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnlLizenz.ResumeLayout(False)
        Me.pnlLicence.ResumeLayout(False)
        Me.pnlLicence.PerformLayout()
        Me.pnlAusgabe.ResumeLayout(False)
        Me.pnlAusgabe.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStripInfo As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents statusbar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents StatusStripDatenbank As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pgbar As System.Windows.Forms.ToolStripProgressBar
    Private WithEvents pnlLizenz As System.Windows.Forms.Panel
    Private WithEvents pnlLicence As System.Windows.Forms.Panel
    Private WithEvents txtBenutzerFirma As System.Windows.Forms.TextBox
    Private WithEvents txtLicence As System.Windows.Forms.TextBox
    Private WithEvents txtBenutzerName As System.Windows.Forms.TextBox
    Private WithEvents btnLicenceCancel As System.Windows.Forms.Button
    Private WithEvents btnLicenceOk As System.Windows.Forms.Button
    Private WithEvents lblLicenceDescription As System.Windows.Forms.Label
    Private WithEvents txtExpoPfad As System.Windows.Forms.TextBox
    Private WithEvents cmdStart As System.Windows.Forms.Button
    Private WithEvents txtBerechnungsstichtag As System.Windows.Forms.TextBox
    Private WithEvents pnlAusgabe As System.Windows.Forms.GroupBox
    Private WithEvents cmbReports As System.Windows.Forms.ComboBox
    Private WithEvents chkPDF As System.Windows.Forms.CheckBox
    Private WithEvents chkXLS As System.Windows.Forms.CheckBox
    Private WithEvents cmbCRXSeitenzahl As System.Windows.Forms.ComboBox
    Private WithEvents chkGetrennt As System.Windows.Forms.CheckBox
    Private WithEvents chkDruckDatum As System.Windows.Forms.CheckBox
    Private WithEvents chkBeihilfe As System.Windows.Forms.CheckBox
    Private WithEvents txtAnzJahre As System.Windows.Forms.TextBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents chkUmlaute As System.Windows.Forms.CheckBox
    Private WithEvents lblFilename As System.Windows.Forms.TextBox
    Private WithEvents chkAufteilenMandant As System.Windows.Forms.CheckBox
    Private WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents txtDatenbank As System.Windows.Forms.TextBox
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Private WithEvents mnuBeenden As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuProgramm As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuExportStart As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuLizenz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkStichtagAsFolder As System.Windows.Forms.CheckBox
    Private WithEvents chkAnonymisieren As System.Windows.Forms.CheckBox

End Class
