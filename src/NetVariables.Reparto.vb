Partial Public Module NetVariables

    ' frmSelFacturasPendEntrega: the invoice pending delivery that was picked (selFact_Movimiento
    ' is "" when the dialog was closed without a choice).
    Public selFact_Movimiento As String = ""
    Public selFact_Serie As String = ""
    Public selFact_Folio As String = ""
    Public selFact_Sucursal As String = ""
    Public selFact_Fecha As String = ""
    Public selFact_Total As Object = 0
    Public selFact_Id_Cli As String = ""
    Public selFact_NomCli As String = ""
    Public selFact_Renglones As Object = 0
    Public selFact_UUId As String = ""
    Public selFact_Concepto As String = ""

    ' frmCapturaKm: 1 once a mileage was saved, so that frmOrdenReparto reloads its grid.
    Public iActualizaGrid As Integer

End Module
