''' <summary>
''' Hands the report viewer the data sets that the program computes itself.
''' </summary>
Module DSToFRX
    ''' <summary>
    ''' The Hochrechnung for all Mandanten, one row per Mandant and year (parameter JeMandant).
    ''' </summary>
    Friend Sub loadAll(ByVal frmFR As FastReportViewer.frmFastReportsViewer)
        frmFR.addDataSet(TORLALIN.getHochrechnungMDS(-1, True))
    End Sub
End Module
