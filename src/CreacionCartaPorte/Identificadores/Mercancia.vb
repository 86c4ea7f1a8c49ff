' Supplies one short string code per merchandise attribute, covering catalog membership, SAT keys,
' quantity, dimensions, hazardous material and import data. The codes are instance fields with
' fixed initial values, so every new instance starts identical, but a caller can overwrite a code
' on its own instance.
Namespace CreacionCartaPorte.Identificadores
Public Class Mercancia
    ''' <summary>
    ''' All 24 codes in this class differ from one another.
    ''' </summary>
    Public ArticuloEnCatalogo As String = "AEC"
    Public IdEmpresa As String = "EMP"
    Public IdArticulo As String = "SUC"
    Public DescripcionArticulo As String = "DART"
    Public ClaveProdServ As String = "CPS"
    Public FamiliaSat As String = "FAMSAT"
    Public Cantidad As String = "CANT"
    Public ClaveUnidad As String = "CVEU"
    Public Unidad As String = "DESCUNI"
    Public Peso As String = "P"
    Public Valor As String = "V"
    Public DimensionesCentimetros As String = "DC"
    Public DimensionesPulgadas As String = "DP"
    Public Anchura As String = "ANCH"
    Public Altura As String = "ALT"
    Public Longitud As String = "LONG"
    Public MaterialPeligroso As String = "MP"
    Public CveMaterialPeligroso As String = "CVEMP"
    Public DescripcionMaterialPeligroso As String = "DESCMP"
    Public CveEmbalaje As String = "CVEEMB"
    Public DescripcionEmbalaje As String = "DESCEMB"
    Public Importado As String = "IMP"
    Public FraccionArancelaria As String = "FA"
    Public Pedimento As String = "PED"
End Class
End Namespace
