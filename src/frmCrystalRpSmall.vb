' Designer-generated half of a report form that frees its designer components on disposal and
' declares fields for report, data-set, person-ID and parameter state.
<System.Runtime.InteropServices.ComVisible(False)> _
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmCrystalRpSmall
	Inherits System.Windows.Forms.Form

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' Only dispose components on an explicit Dispose call, and only if the designer ever
		' created the container.
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		' The base form is disposed in every case.
		MyBase.Dispose(disposing)
	End Sub

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

    Private kategorie As String
    Private mdsPersonen As clsMultiDS
    Private mdsReport As clsMultiDS
    Private personenIDs As String
    Private parameterList As Collection
	Private repDocExpo As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Const handleCheckBox As Boolean = True
    Private sqlServerWithDataset As Boolean
End Class
