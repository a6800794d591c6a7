' Checks a licence string and copies its flags and customer data into the shared PrConst and
' GlobalVars state used elsewhere. checkLicenceEingabe validates the licence form's text boxes and
' calls doCheckLicence. doCheckLicence tests the string with lic.CheckLicence and lic.Expired,
' then calls readLicenceProperties for the requested module flag. readLicenceProperties writes the
' globals before it tests that flag, so even a call that ends in falscherBaustein changes shared
' state. checkLicenceEingabe stores accepted input in Settings and then calls
' readLicenceProperties once more with flag 2.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports SyraVan.functions

Module Startmodul
    Friend exportfunktion As Boolean = True
#Region "Check Database"

    Friend Function checkDatabases(hpr5Conn As clsConn, repairVN As Integer) As Boolean

    End Function
#End Region

#Region "Check Licence"

    ''' <summary>
    ''' Returns True only when the string is non-empty, extract_lizinfo succeeds and flag propertie
    ''' is set. Nothing or an empty string returns False before any global is written. Any exception
    ''' lands in the empty Catch and falls through to the final Return False. Finally always
    ''' restores the default cursor set at the start.
    ''' </summary>
    Private Function readLicenceProperties(licence As String, propertie As Integer) As Boolean
        Dim myLicence As lizenz = New lizenz

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            If licence Is Nothing Then Return False
            If licence.Length = 0 Then Return False

            myLicence.extract_lizinfo(licence.Trim)
            With myLicence
                PrConst.customer = .customer
                GlobalVars.noOfLicences = CInt(.NoOfLicences)
                GlobalVars.licensString = licence.Trim

                If .isDemo Then
                    GlobalVars.isDemoLizenz = True
                Else
                    GlobalVars.isDemoLizenz = False
                End If

                PrConst.customer = myLicence.customer
                Select Case myLicence.customer.ToLower
                    Case "bvkm"
                    Case "torlalin"
                    Case "imfb"
                    Case "gfsm"
                    Case "kvbw"
                End Select
                ' The table name starts as the demo value and is overwritten by flags 8, 7 and 9
                ' in that order, so the last set flag wins: with flags 8 and 9 both set, the name
                ' assigned under flag 9 remains.
                PrConst.defaultRichttafel = "Demorichttafel"

                If myLicence.PropertiesAsBool(8) = True Then
                    GlobalVars.globRT98Tafel = True
                    PrConst.defaultRichttafel = "Heubeck1998"
                Else
                    GlobalVars.globRT98Tafel = False
                End If

                If myLicence.PropertiesAsBool(7) = True Then
                    GlobalVars.globRT2005G = True
                    PrConst.defaultRichttafel = "Heubeck2005G"
                Else
                    GlobalVars.globRT2005G = False
                End If

                If myLicence.PropertiesAsBool(9) = True Then
                    GlobalVars.globRT2018G = True
                    PrConst.defaultRichttafel = "Heubeck2018G"
                Else
                    GlobalVars.globRT2018G = False
                End If

                ' Alle Datenbestimmten Prüfungen müssen hier erfolgen
                If Not myLicence.PropertiesAsBool(propertie) Then Return False

                If myLicence.PropertiesAsBool(6) = True Then
                Else
                End If

                If myLicence.PropertiesAsBool(22) = True Then
                End If

                If myLicence.PropertiesAsBool(17) = True Then
                End If

                If myLicence.PropertiesAsBool(14) = True Then
                End If

                If myLicence.PropertiesAsBool(5) = True Then
                End If

                If myLicence.PropertiesAsBool(13) = True Then
                End If

                If myLicence.PropertiesAsBool(15) = True Then
                End If

                If myLicence.PropertiesAsBool(16) = True Then
                End If

                If myLicence.PropertiesAsBool(9) = True Then
                End If

                If myLicence.PropertiesAsBool(10) = True Then

                End If

                If myLicence.PropertiesAsBool(11) = True Then

                End If

                If myLicence.PropertiesAsBool(4) = True Then

                End If
                If myLicence.PropertiesAsBool(12) = True Then

                End If

                Return True
            End With

        Catch ex As Exception

        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
        Return False
    End Function

    <ComVisible(False)> Enum licenceState
        abgelaufen = 0
        demo = 1
        ok = 2
        ungültig = 3
        falscherBaustein = 4
    End Enum
    ''' <summary>
    ''' The order of tests fixes the reported state. A string CheckLicence rejects is ungültig even
    ''' if it has also expired, and an expired one never reaches the property check. Any exception
    ''' also yields ungültig. The demo value is never returned here, so callers see a licence only
    ''' as ok or as one of the failure states.
    ''' </summary>
    Friend Function doCheckLicence(ByVal licence As String, BausteinOption As Integer) As licenceState
        Try

            Dim t As Boolean = False
            Dim lic As lizenz = New lizenz

            ' Concatenating with an empty string turns Nothing into an empty string, so
            ' CheckLicence receives a string rather than Nothing.
            t = lic.CheckLicence(licence & "", "HPRB", True)

            If Not t Then Return licenceState.ungültig
            If lic.Expired() Then Return licenceState.abgelaufen
            If t Then
                If Not readLicenceProperties(licence, BausteinOption) Then
                    Return licenceState.falscherBaustein
                Else
                    Return licenceState.ok
                End If
            End If
        Catch ex As Exception
        End Try

        Return licenceState.ungültig
    End Function


    ''' <summary>
    ''' Licence and user name must be non-blank; the company is optional. On an accepted state the
    ''' trimmed inputs are written to Settings before the flag-2 check, so a licence that then fails
    ''' that check still stays in Settings.licenceString.
    ''' </summary>
    Friend Function checkLicenceEingabe(txtLicence As TextBox, txtBenutzerName As TextBox, txtBenutzerFirma As TextBox, bausteinName As String, bausteinOption As Integer) As Boolean
        If txtLicence.Text.Trim.Length = 0 Then
            Call MsgBox("Bitte geben Sie die Lizenz von Ihrer Urkunde in das Feld ein.", MsgBoxStyle.Information, Baustein.header)
            txtLicence.Focus()
            Return False
        End If
        If txtBenutzerName.Text.Trim.Length = 0 Then
            Call MsgBox("Bitte geben Sie den Benutzernamen an, auf den die Lizenz ausgestellt ist.", MsgBoxStyle.Information, Baustein.header)
            txtBenutzerName.Focus()
            Return False
        End If

        Select Case doCheckLicence(txtLicence.Text.Trim, bausteinOption)
            Case licenceState.abgelaufen
                Call MsgBox("Diese Lizenz ist abgelaufen.", MsgBoxStyle.Exclamation, Baustein.header)
                txtLicence.Focus()
                Return False
            ' Both states share one message, so the user cannot tell a rejected string from one
            ' that lacks the module flag.
            Case licenceState.ungültig, licenceState.falscherBaustein
                Call MsgBox("Diese Lizenz ist nicht für " & bausteinName & " gültig.", MsgBoxStyle.Information, Baustein.header)
                txtLicence.Focus()
                Return False

            Case licenceState.demo, licenceState.ok
                If txtBenutzerFirma.Text.Trim.Length > 0 Then Settings.firma = txtBenutzerFirma.Text.Trim
                Settings.registrierterBenutzerName = txtBenutzerName.Text.Trim
                Settings.licenceString = txtLicence.Text.Trim
                If Not SyraVan.Startmodul.readLicenceProperties(Settings.licenceString, 2) Then
                    Call MsgBox("Diese Lizenz ist für die " & bausteinName & " nicht gültig", MsgBoxStyle.Information, Baustein.header)
                    Return False
                End If

                Return True
        End Select

    End Function
#End Region

End Module
