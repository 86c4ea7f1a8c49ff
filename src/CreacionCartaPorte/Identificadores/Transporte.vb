' Supplies one string code per transport attribute: SCT permit, vehicle configuration, plate and
' model year, the three insurer and policy pairs, premium, hazardous quantity and trailer data.
' The values are fixed initial values of writable instance fields, and all of them differ.
Namespace CreacionCartaPorte.Identificadores
Public Class Transporte
    Public NumPermSCT As String = "NPS"
    Public TipoPermSCT As String = "TPS"
    Public ConfVehicular As String = "CFVEH"
    Public Placa As String = "PLACA"
    Public AnioModelo As String = "ANIOMODELO"
    Public Aseguradora As String = "ASEG"
    Public Poliza As String = "POL"
    Public Prima As String = "PRIMA"
    Public AseguradoraCarga As String = "ASEGCARGA"
    Public PolizaCarga As String = "POLCARGA"
    Public AseguradoraMedioAmbiente As String = "ASEGMEDAMB"
    Public PolizaMedioAmbiente As String = "POLMEDAMB"
    Public CantidadMaterialPeligroso As String = "CATMATPEL"
    Public NoRemolques As String = "NOREM"
    ''' <summary>
    ''' Trailer codes exist only for trailers numbered 1 and 2.
    ''' </summary>
    Public PropRemolque1 As String = "PRM1"
    Public PropRemolque2 As String = "PRM2"
    Public SubtipoRemolque1 As String = "SRM1"
    Public SubtipoRemolque2 As String = "SRM2"
    Public PlacaRemolque1 As String = "PLACAREM1"
    Public PlacaRemolque2 As String = "PLACAREM2"
    Public PesoVehicular As String = "PESOVEHICULAR"
End Class
End Namespace
