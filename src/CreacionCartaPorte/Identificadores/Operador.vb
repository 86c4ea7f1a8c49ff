' Supplies one string code per operator attribute: nationality flags, tax identity, name parts,
' figure type, licence and address. The values are fixed initial values of writable instance
' fields, and no two are equal.
Namespace CreacionCartaPorte.Identificadores
Public Class Operador
    Public EsOperadorExtranjero As String = "EOE"
    Public EsOperadorNacional As String = "EON"
    ''' <summary>
    ''' Holds "RFC", which differs only in case from the "Rfc" that Identificadores.Ubicacion uses
    ''' for the same attribute.
    ''' </summary>
    Public Rfc As String = "RFC"
    Public NumRegIdTrib As String = "NRIT"
    Public Nombre As String = "NOM"
    Public ApPaterno As String = "APP"
    Public ApMaterno As String = "APM"
    Public TipoFigura As String = "TF"
    Public Licencia As String = "LIC"
    Public Pais As String = "PAIS"
    Public Estado As String = "EDO"
    Public Municipio As String = "MUN"
    Public Localidad As String = "LOC"
    Public CP As String = "CP"
    Public Colonia As String = "COLO"
    Public Calle As String = "CALLE"
    Public Referencia As String = "REF"
    Public NumeroExterior As String = "NE"
    Public SinNumeroExterior As String = "SNNE"
    Public NumeroInterior As String = "NI"
    Public SinNumeroInterior As String = "SNNI"
End Class
End Namespace
