Imports calvaTix.RegistroReparto.Configuracion

''' <summary>
''' The dialog of frmConfiguracionSkills for a measure (New(), or New(renglon) to change one),
''' with whether it is always included and may be converted.
''' </summary>
Public Class frmConfiguracionDimensiones
    Private ReadOnly _medida As New Medida

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub New(renglon As String)
        Me.New()
        _medida = _controller.MedidaCarga(renglon)
        Text = "Modificar medida"
        txtNombre.Text = _medida.Nombre
        txtDescripcion.Text = _medida.Descripcion
        cbxIncluirSiempre.Checked = _medida.IncluirSiempre
        cbxPuedeConversion.Checked = _medida.PuedeConversion
    End Sub

    Protected Overrides ReadOnly Property Registro As String
        Get
            Return "medida"
        End Get
    End Property

    Protected Overrides Function Guarda(nombre As String, descripcion As String, ByRef mensaje As String) As Boolean
        _medida.Nombre = nombre
        _medida.Descripcion = descripcion
        _medida.IncluirSiempre = cbxIncluirSiempre.Checked
        _medida.PuedeConversion = cbxPuedeConversion.Checked
        Return _controller.MedidaGuarda(_medida, mensaje)
    End Function

End Class
