' Supplies one string code per location attribute. These cover party-type flags, tax identity and
' regime, arrival or departure date, hour and distance, the carta porte and traslado keys, address
' parts, and start and end dates with available kilometres. The fields are writable with fixed
' initial values, and no two values are equal.
Namespace CreacionCartaPorte.Identificadores
Public Class Ubicacion
    Public EsPersonaFisica As String = "PersonaFisica"
    Public EsPersonaMoral As String = "PersonaMoral"
    Public EsExtranjero As String = "Extranjero"
    ''' <summary>
    ''' Holds "Rfc", which differs only in case from Operador's "RFC", so a case-insensitive
    ''' comparison treats the two as one.
    ''' </summary>
    Public RFC As String = "Rfc"
    Public NombreRazonSocial As String = "NombreRazonSocial"
    Public ApellidoPaterno As String = "ApellidoPaterno"
    Public ApellidoMaterno As String = "ApellidoMaterno"
    Public RegimenFiscal As String = "RegFis"
    Public DescripcionRegimenFiscal As String = "DescRegFis"
    Public NumRegIdTrib As String = "NumRegIdTrib"
    Public DomicilioFiscal As String = "DomFis"
    Public ResFis As String = "ResFis"
    Public FechaLlegadaSalida As String = "FeLlS"
    Public KmRecorridos As String = "KmRec"
    Public HoraLlegadaSalida As String = "HorLlSal"
    Public LlaveCartaPorte As String = "LlaveCP"
    Public LlaveTraslado As String = "LlaveTra"
    ''' <summary>
    ''' Address codes end in "Ubi", which keeps them apart from the plain "PAIS", "CP" and similar
    ''' codes in Operador.
    ''' </summary>
    Public Pais As String = "PaisUbi"
    Public Estado As String = "EstadoUbi"
    Public Municipio As String = "MunUbi"
    Public Localidad As String = "LocUbi"
    Public CP As String = "CPUbi"
    Public Colonia As String = "ColoUbi"
    Public noExt As String = "NEUbi"
    Public noInt As String = "NIUbi"
    Public SNExt As String = "SNExtUbi"
    Public SNInt As String = "SNIntUbi"
    Public Calle As String = "CalleUbi"
    Public Referencia As String = "RefUbi"
    Public Tipo As String = "TipoUbi"
    Public FechaInicio As String = "FechaInicio"
    Public HoraInicio As String = "HoraInicio"
    Public FechaFin As String = "FechaFin"
    Public HoraFin As String = "HoraFin"
    Public KmDisponible As String = "KmDisponibles"
End Class
End Namespace
