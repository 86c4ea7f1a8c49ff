' Lets the user pick a departure date and a 24-hour HH:mm time, then asks OptimizacionRepo to
' create an optimization request for the global company and branch. The button click runs
' CreaNuevaOptimizacion, which validates the time before calling the repository. On success the
' form raises SolicitudCreada and then closes, so handlers must be attached before it is shown.
Imports System.Text.RegularExpressions
Imports calvaTix.RegistroReparto.Reparto.Helpers
Imports calvaTix.RegistroReparto.Optimizacion

Public Class frmEntregasNueva
    Inherits System.Windows.Forms.Form


    Private _utils As RegistroReparto.Utils
    Private _optimizacion As OptimizacionRepo

    Public Sub New()
        InitializeComponent()
        _utils = New RegistroReparto.Utils
        _optimizacion = New OptimizacionRepo
    End Sub

#Region "EVENTOS"

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Limits the date to today through the same day next month.
        dtFechaSalida.MinDate = Date.Today
        dtFechaSalida.MaxDate = Date.Today.AddMonths(1)

        txtHoraSalida.Text = String.Empty

    End Sub

    Private Sub CreaNuevaOptimizacion()
        ' Only two-digit times match: "07:30" and "23:59" pass, while "7:30" and "24:00" fail.
        Const PATRON_HORA As String = "^(0[0-9]{1}|1[0-9]{1}|2[0-3]{1}):(0[0-9]{1}|[1-5]{1}[0-9]{1})$"

        Dim _fecha As Date = dtFechaSalida.Value.Date
        Dim _hora As String = _utils.ObtenValor(txtHoraSalida)

        If Not Regex.IsMatch(_hora, PATRON_HORA) Then
            MsgBox(String.Format(Mensajes.ObtenerMensaje("TD_HORA"), "HORA DE SALIDA"), MsgBoxStyle.Exclamation, "Error (Crear nueva salida)")
            Exit Sub
        End If

        Dim _resultado As Boolean = False
        Dim _mensaje As String = String.Empty

        Try
            _resultado = _optimizacion.SolicitudOptimizacionCrea(Glb_Id_Empresa, Glb_Id_Sucursal, _fecha, _hora, _mensaje)
        Catch ex As Exception
            _utils.MuestraMensajeAdvertencia(ex.Message, "Error (Crear nueva salida)")
            Exit Sub
        End Try

        _utils.MuestraMensaje(_mensaje, "Crear nueva salida", _resultado)

        ' On failure the form stays open so the date or time can be changed.
        If _resultado Then
            RaiseEvent SolicitudCreada()
            Me.Close()
        End If

    End Sub

#End Region

#Region "Click"

    Private Sub btnNuevaSalida_Click(sender As Object, e As EventArgs) Handles btnNuevaSalida.Click
        CreaNuevaOptimizacion()
    End Sub

#End Region

#Region "Eventos Form"
    Public Event SolicitudCreada()
#End Region

End Class
