Imports Microsoft.Win32
Imports System.Windows.Forms
Imports SyraVan

Public Class StartTests
    <Fact>
    Public Sub Start_ohneLizenz_zeigtLizenzfeldUndListen()
        TestUmgebung.vorbereiten()
        Dim form As New frmBestand
        Try
            form.Show()
            Application.DoEvents()

            Assert.StartsWith("HPR6 Export", form.Text)
            Assert.True(steuerelement(Of Panel)(form, "pnlLizenz").Visible)
            ' Without a licence the Start button stays disabled, even though the report list is
            ' already filled.
            Assert.False(steuerelement(Of Button)(form, "cmdStart").Enabled)
            Dim listen = steuerelement(Of ComboBox)(form, "cmbReports").Items.Cast(Of Object).Select(Function(r) r.ToString())
            Assert.Contains("Hochrechnung.frx", listen)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub hpr5ApplicationPath_ohneSchluesselDesHpr_istLeer()
        TestUmgebung.vorbereiten()
        ' This deletes the whole key of the main program, so the path lookup finds no entry and
        ' must return an empty string instead of failing.
        Registry.CurrentUser.DeleteSubKeyTree("Software\Qualelio Information GmbH\Pensionsrückstellung V.5")
        Try
            Assert.Equal("", Settings.hpr5ApplicationPath)
        Finally
            ' vorbereiten recreates the deleted key, so the tests that run after this one still
            ' find it.
            TestUmgebung.vorbereiten()
        End Try
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("ABCD-EFGH-IJKL-MNOP-QRST")>
    Public Sub doCheckLicence_leererOderErfundenerSchluessel_istUngueltig(schluessel As String)
        ' An empty key and a key that merely has the right shape must both be rejected as
        ' ungültig.
        Assert.Equal(Startmodul.licenceState.ungültig, Startmodul.doCheckLicence(schluessel, Baustein.globBaustein))
    End Sub
End Class
