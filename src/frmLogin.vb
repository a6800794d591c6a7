''' <summary>
''' Login dialog for SQL Server. It takes a server, a database and credentials, builds a clsConn
''' through clsLogin, then checks that the account may reach the server or database. Callers run
''' init, show the form (Load applies the init values), and read getConn, getLoginSuccess,
''' getAuthMode and cancelAction once it closes. callLogin runs the same do_login path without user
''' input. Recent servers and their Windows-login flag are kept in My.Settings.SQLServer, which
''' feeds the server combo and the auth checkbox. cmbDBList lists the databases of the chosen
''' server, and set_screen switches the form between login and password-change layouts.
''' </summary>
Friend Class frmLogin
    Dim privConn As clsConn
    Dim privScmLogin As IDbCommand
    Dim privsdaLogin
    Dim privscblogin
    ''' <summary>
    ''' Counts login attempts that ended in an exception across the dialog's lifetime; the third one
    ''' closes the form.
    ''' </summary>
    Dim privLogCounter As Integer = 0
    ''' <summary>
    ''' Holds the current set_screen mode, "login" or "pwaen"; cmdCancel_Click and frmLogin_Shown
    ''' branch on it.
    ''' </summary>
    Dim privScreenstatus As String
    ''' <summary>
    ''' Together with privBuf_server, keeps the server and database text while "pwaen" reuses those
    ''' two controls for password entry, so set_screen("login") can put them back.
    ''' </summary>
    Dim privBuf_db As String
    Dim privBuf_server As String
    ''' <summary>
    ''' Set True only at the end of do_login's checks and reset to False at the start of each
    ''' attempt; callLogin and getLoginSuccess report it.
    ''' </summary>
    Dim privLoginSuccess As Boolean
    Dim privProvider As providerFactory.AdoNetProvider
    ''' <summary>
    ''' True only after Cancel in login mode; cmdOK_Click clears it, so callers can tell a cancelled
    ''' dialog from a failed login.
    ''' </summary>
    Friend cancelAction As Boolean
    Dim privServer As String
    Dim privDB As String
    ''' <summary>
    ''' "W" selects Windows login and an empty string selects SQL Server login;
    ''' chkWinAuth_CheckedChanged keeps it in step with the checkbox.
    ''' </summary>
    Dim privAuthMode As String
    Dim privUserId As String
    ''' <summary>
    ''' One of "Anmelden", "Anlegen" or "Account"; it picks the captions in Load, which checks
    ''' do_login runs, and who closes the form.
    ''' </summary>
    Dim privAction As String
    ''' <summary>
    ''' Both texts are placeholder items in cmbDBList, and cmbDBList_DropDownClosed turns either one
    ''' into an empty database name.
    ''' </summary>
    Const noHPRDBFound As String = " Keinen HPR5 Bestand gefunden"
    Const waitText As String = " Bitte warten..."

    ''' <summary>initialisiert das formular
    ''' i.d.R. werden umgebungsvariable für login übergeben;
    ''' falls alle Parameter für login korrekt sind, dann wird kein Login durchgeführt
    ''' </summary>
    ''' <param name="server">Servername</param>
    ''' <param name="db">Datenbankname</param>
    ''' <param name="authMode">Authmode (W=Windows-Login, sonst SQL-Server-Login)</param>
    ''' <param name="userId">User-ID</param>
    ''' <param name="action">"Account": anlegen neuer Benutzer</param>
    Friend Sub init(server As String, db As String, authMode As String, userId As String, action As String)
        ' Runs first: restoring the stored auth mode fires chkWinAuth_CheckedChanged, which sets
        ' privAuthMode. The values passed in are set after it, so Load applies them.
        fillCmbServer()
        privServer = server
        privDB = db
        privAuthMode = authMode
        privUserId = userId
        privAction = action
    End Sub

    ''' <summary>
    ''' The form is disabled during the attempt so a second click cannot start a parallel login.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim authMode As String = ""
        Me.Enabled = False
        cancelAction = False
        If privAction = "Account" Then
            Me.Close()
            Exit Sub 'return vermeidet zusätzlichen Key im Schlüsselbund
        End If
        ' The auth mode is taken from the checkbox at click time rather than from privAuthMode.
        If chkWinAuth.Checked Then
            authMode = "W"
        End If
        ' do_login reports its own failures and does not rethrow, so addRecentList runs whether or
        ' not the login succeeded. The empty Catch swallows exceptions from the clsLogin
        ' constructor, which sits outside do_login's Try, and from addRecentList.
        Try
            do_login(txtUser.Text, txtPWD.Text, cmbServer.Text, txtDB_pwbest.Text, privAction,
                     authMode, chkEncrypt.Checked, chkTrustServerCertificate.Checked)
            ' The Boolean is passed into a String parameter, so it is stored as "True" or "False"
            ' text.
            addRecentList(cmbServer.Text, chkWinAuth.Checked)
        Catch ex As Exception
        End Try
        Me.Enabled = True
        ' In "Anlegen" mode the dialog closes after any attempt, and the caller tells success from
        ' failure through getLoginSuccess.
        If privAction = "Anlegen" Then
            Me.Close()
        End If
    End Sub
    ''' <summary>Login ohne Dialog
    ''' führt Login an SQL-Server  db durch, soweit möglich
    ''' </summary>
    ''' <param name="uname">Benutzername</param>
    ''' <param name="pword">Kennwort</param>
    ''' <param name="server">Servername</param>
    ''' <param name="db">Datenbankname</param>
    ''' <returns>true, falls Login erfolgreich</returns>
    ''' <remarks></remarks>
    Friend Function callLogin(uname As String, pword As String, server As String, db As String) As Boolean
        ' Load normally sets privProvider; when the form is never shown, the provider has to be
        ' set here first. Auth mode defaults to SQL login with encryption off.
        GetProvider()
        do_login(uname, pword, server, db, privAction)
        Return privLoginSuccess
    End Function
    ''' <summary>the real stuff</summary>
    ''' <param name="username">Benutzername</param>
    ''' <param name="password">Kennwort</param>
    ''' <param name="server">Servername</param>
    ''' <param name="db">Datenbankname</param>
    ''' <param name="action">"Anmelden"; "Anlegen"; "Account"</param>
    ''' <param name="privauthmode">authmode falls deviierend "W" für Windows-login</param>
    ''' <param name="encrypt">std=false; Boolean indicating if SSL should be used while communicating with the SQL server.</param>
    ''' <param name="trustServerCertificate">std=false; Boolean indicating if the SSL server certificate should be trusted automatically. If false, the usual .NET server certificate validation routine is used.</param>
    ''' <remarks></remarks>
    Friend Sub do_login(username As String, password As String, server As String, db As String, action As String, _
                        Optional privauthmode As String = "", Optional encrypt As Boolean = False, _
                        Optional trustServerCertificate As Boolean = False)
        ' Built before the Try, so a failure while building the login object reaches the caller
        ' instead of the error message box.
        Dim login As clsLogin = New clsLogin(username, password, server, db, privProvider, privauthmode, encrypt, trustServerCertificate)
        Me.Cursor = Cursors.WaitCursor
        Try
            privAction = action
            privLoginSuccess = False

            privConn = login.GetConn
            privConn.Provider = privProvider
            privConn.SetConn(login.GetConnStr)
            login = Nothing
            If privAction = "Anmelden" Then
                'prüfen, ob User Zugriffsberechtigung für db hat
                Dim berechtigung
                ' HAS_DBACCESS gives 1 when the login can use the named database and 0 when not;
                ' single quotes in the name are doubled to keep the T-SQL string literal intact.
                berechtigung = privConn.CallSQL("select HAS_DBACCESS('" & CStr(privConn.db).Replace("'", "''") & "')", True, True)
                ' CallSQL can hand back an exception object instead of throwing, so the result is
                ' tested by type name before being compared as a number.
                If TypeName(berechtigung) = "SqlException" Then
                    MsgBox(berechtigung.message, vbExclamation, header)
                    Exit Sub
                End If
                If berechtigung = 0 Then
                    MsgBox("Keine Zugriffsberechtigung für Datenbank '" & privConn.db & "'", vbInformation, header)
                    Exit Sub
                Else
                    ' Members of db_owner pass straight through, and only other accounts also need
                    ' db_datareader.
                    berechtigung = privConn.CallSQL("select IS_ROLEMEMBER ('db_owner')", True, True)
                    If berechtigung = 0 Then
                        'prüfen, ob User datareader ist
                        berechtigung = privConn.CallSQL("select IS_ROLEMEMBER ('db_datareader')", True, True)
                        If berechtigung = 0 Then
                            MsgBox("Keine Leseberechtigung für Datenbank '" & privConn.db & "'", vbInformation, header)
                            Exit Sub
                        End If
                    End If
                End If
            Else    'Anmeldung nur für Server
                ' For server-only actions, a trivial query proves the credentials work without
                ' touching any database.
                If TypeOf privConn.CallSQL("select 1", True, True) Is Exception Then
                    MessageBox.Show("Keine Zugriffsberechtigung für diesen Server", "Fehler bei Anmeldung", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            ' Only reached after every access check passed, or after the server answered for an
            ' action other than "Anmelden". Each failed check leaves this False.
            privLoginSuccess = True
            ' Only "Anmelden" closes the form here, because cmdOK_Click closes it for "Anlegen".
            If privAction = "Anmelden" Then
                Me.Close()
            End If
        Catch ex As Exception
            If privsdaLogin IsNot Nothing Then
                privsdaLogin.TableMappings.Clear()
            End If
            MessageBox.Show(ex.Message, "Fehler bei Anmeldung", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After three failures privLogCounter is 3, so the dialog closes with privLoginSuccess
            ' still False.
            privLogCounter += 1
            If privLogCounter > 2 Then
                Me.Close()
            End If
        Finally
            ' Runs on every exit, including the Exit Sub branches, so getConn afterwards returns a
            ' configured clsConn on which CloseConn has been called.
            If Not privConn Is Nothing AndAlso Not privConn.isClosed Then
                privConn.CloseConn()
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmLogin_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        handleLocks()
    End Sub

    ''' <summary>
    ''' Values passed to init override the server and auth flag that fillCmbServer restored from the
    ''' recent list.
    ''' </summary>
    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If privAction = "Anmelden" Then
            Me.Text = "MS SQL Server Anmelden"
            cmdOK.Text = "Anmelden"
        End If
        If privAction = "Anlegen" Then
            Me.Text = "MS SQL Server neue Datenbank"
            cmdOK.Text = "Anlegen"
        End If
        If privAction = "Account" Then
            cmbServer.Visible = False
            txtDB_pwbest.Visible = False
            Label3.Visible = False
            Label4.Visible = False
            chkWinAuth.Checked = False
            chkWinAuth.Visible = True
            Label5.Visible = True
            txtKennwort2.Visible = True
            cmdOK.Text = "Anlegen"
        End If
        txtDB_pwbest.Text = privDB

        If privServer <> "" Then cmbServer.Text = privServer
        If txtDB_pwbest.Text = "" Then
            txtDB_pwbest.Text = privDB
        End If
        GetProvider()
        ' The buffers are seeded so that set_screen("login") writes back the same server and
        ' database just shown.
        privBuf_server = cmbServer.Text
        privBuf_db = txtDB_pwbest.Text
        handleLocks()
        set_screen("login")

        ' set_screen("login") enables the user and password boxes without condition; this block
        ' reapplies the auth mode afterwards, so Windows login disables them again.
        If privAuthMode = "W" Then
            chkWinAuth.Checked = True
            txtUser.Enabled = False
            txtPWD.Enabled = False
        Else
            chkWinAuth.Checked = False
            txtUser.Enabled = True
            txtPWD.Enabled = True
        End If
    End Sub

    Private Sub GetProvider()
        Dim lProvider As String = ""
        ' lProvider starts as an empty string, which falls to Case Else, so SQLClient is selected.
        If lProvider Is Nothing Then
            lProvider = "SQLCLIENT"
        End If
        Select Case lProvider.ToUpper
            Case "JET"
                privProvider = providerFactory.AdoNetProvider.JET
            Case "OLEDB"
                privProvider = providerFactory.AdoNetProvider.OLEDB
            Case "SQLCLIENT"
                privProvider = providerFactory.AdoNetProvider.SQLClient
            Case Else
                privProvider = providerFactory.AdoNetProvider.SQLClient
        End Select

    End Sub

    ''' <summary>
    ''' In "pwaen" the server combo becomes the new-password field and txtDB_pwbest the
    ''' confirmation. The current server and database are buffered before being cleared and come
    ''' back in "login".
    ''' </summary>
    Private Sub set_screen(ByVal modus As String)
        privScreenstatus = modus

        Select Case modus
            Case "login" 'normaler Startzustand

                If privBuf_server <> "" Then cmbServer.Text = privBuf_server
                txtDB_pwbest.Text = privBuf_db
                Label2.Text = "Kennwort"
                Label3.Text = "Datenbank-Server"
                Label4.Text = "Datenbank-Name"
                cmdOK.Enabled = True
                txtUser.Enabled = True
                txtPWD.Enabled = True
                cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
                txtDB_pwbest.PasswordChar = Nothing

            Case "pwaen" 'Ersetzung Kennwort eingeschaltet 

                privBuf_server = cmbServer.Text
                privBuf_db = txtDB_pwbest.Text
                cmbServer.Text = ""
                txtDB_pwbest.Text = ""
                Label2.Text = "bisheriges Kennwort"
                Label3.Text = "neues Kennwort"
                Label4.Text = "Kennwortbestätigung"
                cmdOK.Enabled = False
                txtUser.Enabled = False
                txtPWD.Enabled = False
                ' With DialogResult None, Cancel does not close the dialog in this mode;
                ' cmdCancel_Click returns the form to login mode instead.
                cmdCancel.DialogResult = System.Windows.Forms.DialogResult.None
                txtDB_pwbest.PasswordChar = "*"c


        End Select

    End Sub

    ''' <summary>
    ''' Outside login mode, Cancel only leaves the password-change layout.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If privScreenstatus = "login" Then
            privConn = Nothing
            privLoginSuccess = False
            cancelAction = True
            Me.Close()
        Else
            set_screen("login")
        End If
    End Sub
    ''' <summary>
    ''' The return value is inverted: True means the change was refused or failed, and False means
    ''' it succeeded.
    ''' </summary>
    Private Function do_aenderungen() As Boolean
        Dim ret As Boolean
        do_aenderungen = False
        'die Änderungsroutine stößt bisher ohne Benutzerbestätigung die Änderung an.
        ' Die Prüfung der Änderung beschränkt sich darauf, dass die zwei eingegebenen Kennworte gleich sind.

        If cmbServer.Text <> txtDB_pwbest.Text Then
            MsgBox("Neues Kennwort und Kennwort Bestätigung stimmen nicht überein.", vbExclamation, "Fehler bei Kennwortänderung")
            Return True
        End If

        ret = do_pwaen() 'neues Kennwort in Tabelle eintragen
        If ret Then
            ' Copies the new password into the password box so a following login uses it.
            txtPWD.Text = cmbServer.Text
            do_aenderungen = False
        Else
            MsgBox("Änderung nicht erfolgreich." & vbNewLine & "Informieren Sie den Administrator", vbExclamation, "Fehler bei Kennwortänderung")
            Return True
        End If
    End Function

    Private Function do_pwaen() As Boolean
        Dim Param(1, 3) As Object
        Dim ret

        'Params anfüllen
        'alt
        Param(0, 0) = "@pwalt"
        Param(0, 1) = Me.txtPWD.Text
        Param(0, 2) = SqlDbType.NVarChar
        Param(0, 3) = ParameterDirection.Input

        'neu
        Param(1, 0) = "@pwneu"
        Param(1, 1) = Me.cmbServer.Text
        Param(1, 2) = SqlDbType.NVarChar
        Param(1, 3) = ParameterDirection.Input

        ' The old and new passwords go into sp_password as quoted literals, with single quotes
        ' doubled.
        ret = privConn.CallSQL("exec sp_password '" & Me.txtPWD.Text.Replace("'", "''") & "', '" & Me.cmbServer.Text.Replace("'", "''") & "'", False, False)
        If TypeOf ret Is Exception Then
            MsgBox(ret.Message, MsgBoxStyle.Information)
            Return False
        End If
        ' A numeric result above zero counts as failure, so only a zero or lower result reports
        ' success.
        If ret > 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The connection is read by the caller after the dialog closes.
    ''' </summary>
    Friend ReadOnly Property getConn() As clsConn
        Get
            getConn = privConn
        End Get
    End Property
    Friend ReadOnly Property getLoginSuccess() As Boolean
        Get
            getLoginSuccess = privLoginSuccess
        End Get
    End Property

    ''' <summary>
    ''' When a user name is already filled in, focus goes straight to the password.
    ''' </summary>
    Private Sub frmLogin_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If privScreenstatus = "login" Then
            If Trim(txtUser.Text) <> "" Then
                txtPWD.Focus()
            Else
                Me.txtUser.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The status strip labels show the Num Lock and Caps Lock state; the labels are refreshed on
    ''' Load and after every key release.
    ''' </summary>
    Private Sub handleLocks()
        If My.Computer.Keyboard.NumLock Then
            statnumlock.Text = " Num"
        Else
            statnumlock.Text = ""
        End If
        If My.Computer.Keyboard.CapsLock Then
            statcapslock.Text = "Caps"
        Else
            statcapslock.Text = ""
        End If
    End Sub
    Friend Function getAuthMode() As String
        getAuthMode = privAuthMode
    End Function

    ''' <summary>
    ''' In "Account" mode the user name stays editable and both password boxes follow the checkbox;
    ''' otherwise the user name and password follow it.
    ''' </summary>
    Private Sub chkWinAuth_CheckedChanged(sender As Object, e As EventArgs) Handles chkWinAuth.CheckedChanged
        If privAction = "Account" Then
            txtPWD.Enabled = Not chkWinAuth.Checked
            txtKennwort2.Enabled = Not chkWinAuth.Checked
        Else
            txtUser.Enabled = Not chkWinAuth.Checked
            txtPWD.Enabled = Not chkWinAuth.Checked
        End If
        If chkWinAuth.Checked Then
            privAuthMode = "W"
        Else
            privAuthMode = ""
        End If
    End Sub
    ''' <summary>
    ''' Stored format is "server;True|server;False", most recent first. The auth flag is the Boolean
    ''' text, so CBool reads it back. An entry for the same server, whatever its flag, is dropped
    ''' case-insensitively before being
    ''' re-added at the front. Example: "srvA;False" plus srvB with Windows login gives
    ''' "srvB;True|srvA;False".
    ''' </summary>
    Private Sub addRecentList(ByVal serverName As String, ByVal anmeldung As String)
        Dim j As Integer
        Dim buf As String
        Dim servList() As String

        buf = serverName & ";" & anmeldung
        ' The first entry is stored as is, with no split and no limit check.
        If My.Settings.SQLServer = "" Then
            My.Settings.SQLServer = buf
            Exit Sub
        End If
        servList = My.Settings.SQLServer.Split(New Char() {"|"c})
        For j = 0 To servList.Length - 1
            ' A matching entry is blanked. Joining with "|" and then replacing "||" with "|"
            ' removes the gap: for "srvA;False|srvB;True" plus srvA with Windows login, the result
            ' is "srvA;True|srvB;True".
            If servList(j).Split(";"c)(0).ToUpper = serverName.ToUpper Then servList(j) = ""
        Next
        buf = buf & "|" & Join(servList, "|").Replace("||", "|")

        servList = buf.Split(New Char() {"|"c})
        ' Entries at index 8 and beyond are blanked, so only the eight most recent servers keep
        ' their text.
        For j = servList.Length - 1 To 8 Step -1
            servList(j) = ""
        Next
        My.Settings.SQLServer = Join(servList, "|").Replace("||", "|")

    End Sub
    Private Sub fillCmbServer()
        ' Malformed entries, such as a flag that CBool cannot read, are skipped without stopping
        ' the fill.
        On Error Resume Next
        Dim i As Integer
        Dim splitServer() As String
        Dim servList() As String
        servList = My.Settings.SQLServer.Split(New Char() {"|"c})
        ' Splitting an empty setting gives one empty element, and then no items are added and
        ' nothing is preset.
        If servList.Length = 1 AndAlso servList(0) = "" Then Exit Sub
        For i = 0 To servList.Length - 1
            splitServer = servList(i).Split(New Char() {";"c})
            cmbServer.Items.Add(splitServer(0))
        Next
        If servList.Length > 0 Then
            ' The first entry is the most recent one, so it presets both the server text and the
            ' Windows-login checkbox.
            splitServer = servList(0).Split(New Char() {";"c})
            If splitServer.Length > 1 Then
                cmbServer.Text = splitServer(0)
                chkWinAuth.Checked = CBool(splitServer(1))
            End If
        Else
            cmbServer.Text = "localhost"
        End If
    End Sub

    Private Sub cmbServer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbServer.SelectedIndexChanged
        'selected combo item muss auch windows anmeldung machen
        Dim servList() As String 'Liste einzelner server
        Dim splitServer() As String 'einzelner Server
        On Error Resume Next
        servList = My.Settings.SQLServer.Split(New Char() {"|"c})
        ' The selected index is matched to the same position in the stored list, which relies on
        ' the combo items having been added in that order. On Error Resume Next covers an index of
        ' -1 or one out of range.
        splitServer = servList(cmbServer.SelectedIndex).Split(New Char() {";"c})
        If splitServer.Length > 1 Then
            chkWinAuth.Checked = CBool(splitServer(1))
        End If

    End Sub

    Private Sub cmbDBList_DropDown(sender As Object, e As EventArgs) Handles cmbDBList.DropDown
        Try
            Dim dblist As Collection
            Dim i As Integer
            Dim lconn As clsConn
            Dim loglogin As clsLogin
            Try
                ' At rest the combo is a narrow 19-pixel button at Left 313; on drop-down it is
                ' widened over txtDB_pwbest to show database names.
                cmbDBList.Width = 205
                cmbDBList.Left = txtDB_pwbest.Left
                Application.DoEvents()
                ' A filled list is reused; cmbServer_TextChanged clears it so a new server
                ' triggers a fresh query.
                If cmbDBList.Items.Count > 0 Then Exit Sub
                If cmbServer.Text.Trim = "" Then Exit Sub
                If chkWinAuth.Checked Then
                    privAuthMode = "W"
                Else
                    privAuthMode = ""
                    ' SQL login needs both fields, so focus moves to the first empty one and no
                    ' query runs.
                    If txtUser.Text = "" Then
                        txtUser.Focus()
                        Exit Sub
                    End If
                    If txtPWD.Text = "" Then
                        txtPWD.Focus()
                        Exit Sub
                    End If
                End If
                ' The list is read through master, with encryption and certificate trust off.
                loglogin = New clsLogin(txtUser.Text, txtPWD.Text, cmbServer.Text, "master", privProvider, privAuthMode, False, False)
                lconn = loglogin.GetConn
                lconn.Provider = privProvider
                lconn.SetConn(loglogin.GetConnStr)
                loglogin = Nothing
                cmbDBList.Items.Clear()
                ' A placeholder item is shown and the form disabled while getDBList runs; DoEvents
                ' lets the form repaint first.
                cmbDBList.Items.Add(waitText)
                cmbDBList.SelectedIndex = 0
                Me.Enabled = False
                Application.DoEvents()

                dblist = sqlServer.getDBList(lconn)
                cmbDBList.Items.Clear()
                If dblist.Count = 0 Then
                    cmbDBList.Items.Add(noHPRDBFound)
                Else
                    ' Collection is 1-based, so items run from 1 to Count.
                    For i = 1 To dblist.Count
                        cmbDBList.Items.Add(dblist.Item(i))
                    Next
                End If
                cmbDBList.BringToFront()
                Application.DoEvents()
            Catch ex As Exception
                ' Restores the narrow button geometry after a failed query.
                cmbDBList.Width = 19
                cmbDBList.Left = 313
                MsgBox("Fehler in Zeile 830: " & ex.Message, MsgBoxStyle.Information, header)
            End Try
        Finally
            ' The outer Finally re-enables the form, including after the early Exit Sub paths.
            Me.Enabled = True
        End Try
    End Sub

    Private Sub cmbDBList_DropDownClosed(sender As Object, e As EventArgs) Handles cmbDBList.DropDownClosed
        cmbDBList.Width = 19
        cmbDBList.Left = 313
        ' A selected placeholder text yields an empty database name instead of being copied.
        Select Case cmbDBList.Text
            Case noHPRDBFound, waitText
                txtDB_pwbest.Text = ""
            Case Else
                txtDB_pwbest.Text = cmbDBList.Text
        End Select

    End Sub

    Private Sub cmbServer_TextChanged(sender As Object, e As EventArgs) Handles cmbServer.TextChanged
        cmbDBList.Items.Clear()
    End Sub

    Private Sub txtDB_pwbest_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDB_pwbest.KeyPress
        Dim c As Integer
        ' Characters found in PrConst.numericKeys are let through first. After that only space,
        ' underscore and the ASCII letters 65–90 and 97–122 pass, and any other key, including
        ' letters outside those ranges, is swallowed.
        If PrConst.numericKeys.IndexOf(e.KeyChar) > -1 Then Exit Sub
        c = Asc(e.KeyChar)
        Select Case c
            Case 32, 95 'space und underline
            Case 97 To 122, 65 To 90 'Gross- und Kleinbuchstaben
            Case Else
                e.Handled = True
        End Select
    End Sub
End Class
