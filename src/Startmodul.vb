Public Module Startmodul

    Enum licenceState
        ok
        abgelaufen
        ungültig
        falscherBaustein
    End Enum

    Public Function doCheckLicence(ByVal licence As String, ByVal _baustein As String) As licenceState


        Dim licence_check As New clsLicenceChecker()

        If licence_check.checkLicence(licence, _baustein) Then
            Return licenceState.ok
        Else

            ' A failed check is classified by LicenceRental: no date means invalid, a past date
            ' means expired, and any other date means wrong module.
            If licence_check.LicenceRental = Nothing Then
                Return licenceState.ungültig
            Else
                If licence_check.LicenceRental < Date.Now Then
                    Return licenceState.abgelaufen
                Else
                    Return licenceState.falscherBaustein
                End If
            End If

        End If
    End Function

    ''' <summary>
    ''' Name and firm must be non-blank before the licence itself is checked.
    ''' </summary>
    Public Function checkLicenceEingabe(ByVal txtLicence As TextBox, ByVal txtBenutzerName As TextBox, ByVal txtBenutzerFirma As TextBox, ByVal titel As String, ByVal releaseno As Integer) As Boolean

        Dim myForm As frmBestand = exportBaustein.globFrmBestand
        If Trim(txtBenutzerName.Text) = "" Then
            txtBenutzerName.Focus()
            MsgBox("Benutzername angeben", MsgBoxStyle.Information, Baustein.header)
            ' Each early return ends the form's wait mode.
            myForm.screenwait(False)
            Return False
        End If

        If Trim(txtBenutzerFirma.Text) = "" Then
            txtBenutzerFirma.Focus()
            MsgBox("Firma angeben", MsgBoxStyle.Information, Baustein.header)
            myForm.screenwait(False)
            Return False
        End If
        Dim licence_check As New clsLicenceChecker()

        If Not licence_check.checkLicence(txtLicence.Text, txtBenutzerName.Text, txtBenutzerFirma.Text, titel, Baustein.globBaustein) Then
            If licence_check.LicenceRental = Nothing Then
                txtLicence.Focus()
                MsgBox("Die Lizenz ist ungültig / wurde nicht gefunden." & vbNewLine & vbNewLine &
                       "Bitte setzen Sie sich mit uns in Verbindung.", MsgBoxStyle.Exclamation, Baustein.header)
            Else
                txtLicence.Focus()

                ' Here only a date still in the future counts as not valid; a date equal to now or
                ' earlier is reported as expired.
                If licence_check.LicenceRental > Date.Now Then
                    MsgBox("Diese Lizenz ist nicht gültig.", MsgBoxStyle.Exclamation, Baustein.header)
                Else
                    MsgBox("Ihre Lizenz ist abgelaufen." & vbNewLine & vbNewLine &
                           "Bitte setzen Sie sich mit uns in Verbindung.", MsgBoxStyle.Exclamation, Baustein.header)
                End If

            End If
            Return False
        Else

            ' The demo flag changes only after a passed check; a failed entry keeps the previous
            ' value.
            If licence_check.isDemoLicence(txtLicence.Text) Then
                GlobalVars.isDemoLizenz = True
            Else
                GlobalVars.isDemoLizenz = False
            End If

            Return True
        End If
    End Function

End Module
