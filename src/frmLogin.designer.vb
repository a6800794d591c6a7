<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.txtPWD = New System.Windows.Forms.TextBox()
        Me.txtDB_pwbest = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.bloederfueller = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statnumlock = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statcapslock = New System.Windows.Forms.ToolStripStatusLabel()
        Me.chkWinAuth = New System.Windows.Forms.CheckBox()
        Me.txtKennwort2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbServer = New System.Windows.Forms.ComboBox()
        Me.cmbDBList = New System.Windows.Forms.ComboBox()
        Me.chkEncrypt = New System.Windows.Forms.CheckBox()
        Me.chkTrustServerCertificate = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtUser
        '
        Me.txtUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUser.Location = New System.Drawing.Point(127, 32)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(205, 21)
        Me.txtUser.TabIndex = 0
        '
        'txtPWD
        '
        Me.txtPWD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPWD.Location = New System.Drawing.Point(127, 52)
        Me.txtPWD.Name = "txtPWD"
        Me.txtPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPWD.Size = New System.Drawing.Size(205, 21)
        Me.txtPWD.TabIndex = 1
        '
        'txtDB_pwbest
        '
        Me.txtDB_pwbest.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDB_pwbest.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDB_pwbest.Location = New System.Drawing.Point(127, 102)
        Me.txtDB_pwbest.Name = "txtDB_pwbest"
        Me.txtDB_pwbest.Size = New System.Drawing.Size(181, 21)
        Me.txtDB_pwbest.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Benutzername"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(48, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 20)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Kennwort"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Datenbank-Server"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(11, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Datenbank-Name"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(127, 152)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 27)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "L&ogin"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(232, 152)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 27)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "A&bbrechen"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.bloederfueller, Me.statnumlock, Me.statcapslock})
        Me.StatusStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 185)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(363, 16)
        Me.StatusStrip1.TabIndex = 12
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'bloederfueller
        '
        Me.bloederfueller.AutoSize = False
        Me.bloederfueller.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.bloederfueller.Name = "bloederfueller"
        Me.bloederfueller.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.bloederfueller.Size = New System.Drawing.Size(257, 12)
        Me.bloederfueller.Spring = True
        '
        'statnumlock
        '
        Me.statnumlock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.statnumlock.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.statnumlock.Name = "statnumlock"
        Me.statnumlock.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.statnumlock.Size = New System.Drawing.Size(25, 12)
        Me.statnumlock.Text = "Num"
        '
        'statcapslock
        '
        Me.statcapslock.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.statcapslock.ForeColor = System.Drawing.Color.Red
        Me.statcapslock.Name = "statcapslock"
        Me.statcapslock.Size = New System.Drawing.Size(25, 12)
        Me.statcapslock.Text = "Caps"
        '
        'chkWinAuth
        '
        Me.chkWinAuth.AutoSize = True
        Me.chkWinAuth.Location = New System.Drawing.Point(12, 9)
        Me.chkWinAuth.Name = "chkWinAuth"
        Me.chkWinAuth.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkWinAuth.Size = New System.Drawing.Size(182, 17)
        Me.chkWinAuth.TabIndex = 13
        Me.chkWinAuth.Text = "Windows Anmeldung verwenden"
        Me.chkWinAuth.UseVisualStyleBackColor = True
        '
        'txtKennwort2
        '
        Me.txtKennwort2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKennwort2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKennwort2.Location = New System.Drawing.Point(127, 73)
        Me.txtKennwort2.Name = "txtKennwort2"
        Me.txtKennwort2.Size = New System.Drawing.Size(205, 21)
        Me.txtKennwort2.TabIndex = 2
        Me.txtKennwort2.Visible = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(121, 20)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Kennwort wiederholen"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Visible = False
        '
        'cmbServer
        '
        Me.cmbServer.FormattingEnabled = True
        Me.cmbServer.Location = New System.Drawing.Point(127, 80)
        Me.cmbServer.Name = "cmbServer"
        Me.cmbServer.Size = New System.Drawing.Size(205, 21)
        Me.cmbServer.TabIndex = 3
        '
        'cmbDBList
        '
        Me.cmbDBList.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDBList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDBList.DropDownWidth = 200
        Me.cmbDBList.FormattingEnabled = True
        Me.cmbDBList.Location = New System.Drawing.Point(313, 102)
        Me.cmbDBList.Name = "cmbDBList"
        Me.cmbDBList.Size = New System.Drawing.Size(19, 21)
        Me.cmbDBList.Sorted = True
        Me.cmbDBList.TabIndex = 16
        '
        'chkEncrypt
        '
        Me.chkEncrypt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkEncrypt.AutoSize = True
        Me.chkEncrypt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEncrypt.Location = New System.Drawing.Point(37, 129)
        Me.chkEncrypt.Name = "chkEncrypt"
        Me.chkEncrypt.Size = New System.Drawing.Size(133, 17)
        Me.chkEncrypt.TabIndex = 17
        Me.chkEncrypt.Text = "Verschlüsselt über SSL"
        Me.chkEncrypt.UseVisualStyleBackColor = True
        '
        'chkTrustServerCertificate
        '
        Me.chkTrustServerCertificate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkTrustServerCertificate.AutoSize = True
        Me.chkTrustServerCertificate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTrustServerCertificate.Location = New System.Drawing.Point(176, 129)
        Me.chkTrustServerCertificate.Name = "chkTrustServerCertificate"
        Me.chkTrustServerCertificate.Size = New System.Drawing.Size(156, 17)
        Me.chkTrustServerCertificate.TabIndex = 18
        Me.chkTrustServerCertificate.Text = "Server-Zertifikat vertrauen"
        Me.chkTrustServerCertificate.UseVisualStyleBackColor = True
        '
        'frmLogin
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(363, 201)
        Me.Controls.Add(Me.chkTrustServerCertificate)
        Me.Controls.Add(Me.chkEncrypt)
        Me.Controls.Add(Me.cmbDBList)
        Me.Controls.Add(Me.cmbServer)
        Me.Controls.Add(Me.txtKennwort2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.chkWinAuth)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDB_pwbest)
        Me.Controls.Add(Me.txtPWD)
        Me.Controls.Add(Me.txtUser)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HPR Anmelden an MS SQL Server"
        Me.TopMost = True
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtPWD As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Private WithEvents bloederfueller As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents statnumlock As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents statcapslock As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents chkWinAuth As System.Windows.Forms.CheckBox
    Friend WithEvents txtKennwort2 As System.Windows.Forms.TextBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents cmbServer As System.Windows.Forms.ComboBox
    Private WithEvents cmbDBList As System.Windows.Forms.ComboBox
    Friend WithEvents chkEncrypt As CheckBox
    Friend WithEvents chkTrustServerCertificate As CheckBox
    Private WithEvents txtDB_pwbest As TextBox
End Class
