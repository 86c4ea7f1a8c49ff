' Carries one merchandise row of a carta porte, keyed by the llave given to the constructor.
' MercanciaConexiones.MercanciaGuarda sends it to the database field by field.
Namespace CreacionCartaPorte
Public Class Mercancia
    Public Property LlaveGeneradaCartaPorte As string
    Public Property IdInterno As Long
    Public Property EsArticuloEmpresa As Boolean
    Public Property ClaveProdServ As String
    Public Property DescripcionFamiliaSat As string
    Public Property IdEmpresa As String
    Public Property Articulo As String
    Public Property DescripcionArticulo As string
    Public Property Cantidad As Decimal
    Public Property ClaveUnidad As String
    Public Property Unidad As string
    Public Property Dimensiones As String
    Public Property EsPulgadas As Boolean
    Public Property EsCentimetros As Boolean
    Public Property RequiereNodoMaterialPeligroso As Boolean
    Public Property MaterialPeligroso As Boolean
    Public Property CveMaterialPeligroso As String
    Public Property DescMaterialPeligroso As String
    Public Property CveEmbalaje As String
    Public Property DescEmbalaje As string
    Public Property Peso As Decimal
    Public Property Valor As Decimal
    Public Property Importada As Boolean
    Public Property FraccionArancelaria As String
    Public Property Pedimento As String

    ''' <summary>
    ''' Sets every property except Unidad, RequiereNodoMaterialPeligroso, DescMaterialPeligroso and
    ''' DescEmbalaje. The three strings stay Nothing and the flag stays False.
    ''' </summary>
    Sub New(ByVal llave As String)
        LlaveGeneradaCartaPorte = llave
        ' -1 is what MercanciaGuarda sends as @ParNumIdInterno unless a caller assigns another id.
        IdInterno = -1
        EsArticuloEmpresa = false
        ClaveProdServ = String.Empty
        DescripcionFamiliaSat = string.Empty
        ' The default company is the literal text "N/A", not an empty string, and it is sent as
        ' @ParCadEmpresa.
        IdEmpresa = "N/A"
        Articulo = string.Empty
        DescripcionArticulo = string.Empty
        ' Assigning Nothing to a Decimal stores 0, so Cantidad, Peso and Valor all start at zero.
        Cantidad = Nothing
        ClaveUnidad = string.Empty
        Dimensiones = string.Empty
        ' Centimetres are the default unit: EsCentimetros is True and EsPulgadas is False.
        EsCentimetros = True
        EsPulgadas = false
        MaterialPeligroso = false
        CveMaterialPeligroso = string.Empty
        CveEmbalaje = string.Empty
        Peso = Nothing
        Valor = Nothing
        Importada = false
        FraccionArancelaria = string.Empty
        Pedimento = string.Empty
    End Sub
End Class
End Namespace
