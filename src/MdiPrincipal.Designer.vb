<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MdiPrincipal
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuPrincipal = New System.Windows.Forms.MenuStrip()
        Me.MnuArchivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSalir = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuAlmacen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPartesContenidores = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuTraspasos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuTraspasosTodoTipoSuc = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuTraspasosSucursal = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuTraspasosEnviados = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuTraspasosRecibidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSeguimientoPedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPedidosVtaBackOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRecepcionPedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuEntradaPorAjuste = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuDevolucionProveedor = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPedidosServicioTaller = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuEntregaArtRegalo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuInventarios = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuExistenciasvsObjetivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuCRM = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuActividadesUsuario = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuResponderActividad = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuInvFisicos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuReparto = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuOrdenesReparto = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPeriodosEntrega = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuConfiguracionReparto = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuConfiguracionEntrega = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuEntregas = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSalidas = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuVehiculoRenta = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuVehiculoRentaAbrir = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuVehiculoRentaGuardar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuVehiculoRentaActivar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuVehiculoRentaDesactivar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuVehiculoRentaCerrar = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMovtosDiariosAlmacen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuConversionProductos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuArticulosConv = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSalidaCustodia = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuKardexPorArticulo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuKardexPedimentoArticulo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuOperPorEstructura = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuActivos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuGasolinas = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuCatalogos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuArticulos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuArticulosSinInv = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMarcas = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblEmpresa = New System.Windows.Forms.ToolStripLabel()
        Me.CboEmpresas = New System.Windows.Forms.ToolStripComboBox()
        Me.MenuPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuPrincipal
        '
        Me.MenuPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuArchivo, Me.MnuCatalogos, Me.MnuAlmacen, Me.MnuTraspasos, Me.MnuInventarios, Me.MnuReparto, Me.MnuActivos, Me.MnuCRM, Me.LblEmpresa, Me.CboEmpresas})
        Me.MenuPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.MenuPrincipal.Name = "MenuPrincipal"
        Me.MenuPrincipal.Size = New System.Drawing.Size(1024, 27)
        Me.MenuPrincipal.TabIndex = 0
        '
        'MnuArchivo
        '
        Me.MnuArchivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuSalir})
        Me.MnuArchivo.Name = "MnuArchivo"
        Me.MnuArchivo.Text = "&Archivo"
        '
        'MnuSalir
        '
        Me.MnuSalir.Name = "MnuSalir"
        Me.MnuSalir.Text = "&Salir"
        '
        'MnuAlmacen
        '
        Me.MnuAlmacen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuPartesContenidores, Me.MnuSeguimientoPedidos, Me.MnuPedidosVtaBackOrder, Me.MnuMovtosDiariosAlmacen, Me.MnuKardexPorArticulo, Me.MnuKardexPedimentoArticulo, Me.MnuOperPorEstructura, Me.MnuPedidosServicioTaller, Me.MnuEntregaArtRegalo, Me.MnuConversionProductos, Me.MnuArticulosConv, Me.MnuSalidaCustodia, Me.MnuRecepcionPedidos, Me.MnuEntradaPorAjuste, Me.MnuDevolucionProveedor})
        Me.MnuAlmacen.Name = "MnuAlmacen"
        Me.MnuAlmacen.Text = "A&lmacén"
        '
        'MnuPartesContenidores
        '
        Me.MnuPartesContenidores.Name = "MnuPartesContenidores"
        Me.MnuPartesContenidores.Text = "Partes y Contenidores"
        '
        'MnuTraspasos
        '
        Me.MnuTraspasos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuTraspasosTodoTipoSuc, Me.MnuTraspasosSucursal, Me.MnuTraspasosEnviados, Me.MnuTraspasosRecibidos})
        Me.MnuTraspasos.Name = "MnuTraspasos"
        Me.MnuTraspasos.Text = "&Traspasos"
        '
        'MnuTraspasosTodoTipoSuc
        '
        Me.MnuTraspasosTodoTipoSuc.Name = "MnuTraspasosTodoTipoSuc"
        Me.MnuTraspasosTodoTipoSuc.Text = "Traspasos entre Sucursales (todos los tipos)"
        '
        'MnuTraspasosSucursal
        '
        Me.MnuTraspasosSucursal.Name = "MnuTraspasosSucursal"
        Me.MnuTraspasosSucursal.Text = "Solicitudes, Envíos y Recepciones (CFDI Traslado)"
        'MnuTraspasosEnviados
        '
        Me.MnuTraspasosEnviados.Name = "MnuTraspasosEnviados"
        Me.MnuTraspasosEnviados.Text = "Traspasos Enviados"
        '
        'MnuTraspasosRecibidos
        '
        Me.MnuTraspasosRecibidos.Name = "MnuTraspasosRecibidos"
        Me.MnuTraspasosRecibidos.Text = "Traspasos Recibidos"
        'MnuSeguimientoPedidos
        '
        Me.MnuSeguimientoPedidos.Name = "MnuSeguimientoPedidos"
        Me.MnuSeguimientoPedidos.Text = "Seguimiento de Pedidos de Compra"
        '
        'MnuPedidosVtaBackOrder
        '
        Me.MnuPedidosVtaBackOrder.Name = "MnuPedidosVtaBackOrder"
        Me.MnuPedidosVtaBackOrder.Text = "Pedidos de Venta en Back Order"
        '
        'MnuRecepcionPedidos
        '
        Me.MnuRecepcionPedidos.Name = "MnuRecepcionPedidos"
        Me.MnuRecepcionPedidos.Text = "Recepción de Pedidos de Compra"
        '
        'MnuEntradaPorAjuste
        '
        Me.MnuEntradaPorAjuste.Name = "MnuEntradaPorAjuste"
        Me.MnuEntradaPorAjuste.Text = "Entradas por Ajuste"
        '
        'MnuDevolucionProveedor
        '
        Me.MnuDevolucionProveedor.Name = "MnuDevolucionProveedor"
        Me.MnuDevolucionProveedor.Text = "Devoluciones a Proveedor"
        '
        'MnuPedidosServicioTaller
        '
        Me.MnuPedidosServicioTaller.Name = "MnuPedidosServicioTaller"
        Me.MnuPedidosServicioTaller.Text = "Pedidos de Servicio de Taller"
        '
        'MnuEntregaArtRegalo
        '
        Me.MnuEntregaArtRegalo.Name = "MnuEntregaArtRegalo"
        Me.MnuEntregaArtRegalo.Text = "Entrega de Articulos de Regalo"
        '
        'MnuInventarios
        '
        Me.MnuInventarios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuExistenciasvsObjetivo, Me.MnuInvFisicos})
        Me.MnuInventarios.Name = "MnuInventarios"
        Me.MnuInventarios.Text = "&Inventarios"
        '
        'MnuExistenciasvsObjetivo
        '
        Me.MnuExistenciasvsObjetivo.Name = "MnuExistenciasvsObjetivo"
        Me.MnuExistenciasvsObjetivo.Text = "Existencias vs Objetivo"
        '
        'MnuCRM
        '
        Me.MnuCRM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuActividadesUsuario, Me.MnuResponderActividad})
        Me.MnuCRM.Name = "MnuCRM"
        Me.MnuCRM.Text = "&CRM"
        '
        'MnuActividadesUsuario
        '
        Me.MnuActividadesUsuario.Name = "MnuActividadesUsuario"
        Me.MnuActividadesUsuario.Text = "Actividades y Encargos"
        '
        'MnuResponderActividad
        '
        Me.MnuResponderActividad.Name = "MnuResponderActividad"
        Me.MnuResponderActividad.Text = "Responder una actividad..."
        '
        'MnuInvFisicos
        '
        Me.MnuInvFisicos.Name = "MnuInvFisicos"
        Me.MnuInvFisicos.Text = "Inventarios Fisicos"
        '
        'MnuReparto
        '
        Me.MnuReparto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuOrdenesReparto, Me.MnuPeriodosEntrega, Me.MnuConfiguracionReparto, Me.MnuConfiguracionEntrega, Me.MnuVehiculoRenta, Me.MnuEntregas, Me.MnuSalidas})
        Me.MnuReparto.Name = "MnuReparto"
        Me.MnuReparto.Text = "&Reparto"
        '
        'MnuOrdenesReparto
        '
        Me.MnuOrdenesReparto.Name = "MnuOrdenesReparto"
        Me.MnuOrdenesReparto.Text = "Ordenes de Reparto"
        '
        'MnuPeriodosEntrega
        '
        Me.MnuPeriodosEntrega.Name = "MnuPeriodosEntrega"
        Me.MnuPeriodosEntrega.Text = "Reporte de Periodos de Entrega"
        '
        'MnuConfiguracionReparto
        '
        Me.MnuConfiguracionReparto.Name = "MnuConfiguracionReparto"
        Me.MnuConfiguracionReparto.Text = "Configuración de reparto"
        '
        'MnuConfiguracionEntrega
        '
        Me.MnuConfiguracionEntrega.Name = "MnuConfiguracionEntrega"
        Me.MnuConfiguracionEntrega.Text = "Configuración de una entrega..."
        '
        'MnuEntregas
        '
        Me.MnuEntregas.Name = "MnuEntregas"
        Me.MnuEntregas.Text = "Planeación de entregas"
        '
        'MnuSalidas
        '
        Me.MnuSalidas.Name = "MnuSalidas"
        Me.MnuSalidas.Text = "Salidas de reparto"
        '
        'MnuVehiculoRenta
        '
        Me.MnuVehiculoRenta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuVehiculoRentaAbrir, Me.MnuVehiculoRentaGuardar, Me.MnuVehiculoRentaActivar, Me.MnuVehiculoRentaDesactivar, Me.MnuVehiculoRentaCerrar})
        Me.MnuVehiculoRenta.Name = "MnuVehiculoRenta"
        Me.MnuVehiculoRenta.Text = "Vehículo de renta"
        '
        'MnuVehiculoRentaAbrir
        '
        Me.MnuVehiculoRentaAbrir.Name = "MnuVehiculoRentaAbrir"
        Me.MnuVehiculoRentaAbrir.Text = "Abrir..."
        '
        'MnuVehiculoRentaGuardar
        '
        Me.MnuVehiculoRentaGuardar.Name = "MnuVehiculoRentaGuardar"
        Me.MnuVehiculoRentaGuardar.Text = "Guardar"
        '
        'MnuVehiculoRentaActivar
        '
        Me.MnuVehiculoRentaActivar.Name = "MnuVehiculoRentaActivar"
        Me.MnuVehiculoRentaActivar.Text = "Activar renta..."
        '
        'MnuVehiculoRentaDesactivar
        '
        Me.MnuVehiculoRentaDesactivar.Name = "MnuVehiculoRentaDesactivar"
        Me.MnuVehiculoRentaDesactivar.Text = "Desactivar renta..."
        '
        'MnuVehiculoRentaCerrar
        '
        Me.MnuVehiculoRentaCerrar.Name = "MnuVehiculoRentaCerrar"
        Me.MnuVehiculoRentaCerrar.Text = "Cerrar"
        '
        '
        'MnuConversionProductos
        '
        Me.MnuConversionProductos.Name = "MnuConversionProductos"
        Me.MnuConversionProductos.Text = "Conversion de Productos"
        '
        'MnuArticulosConv
        '
        Me.MnuArticulosConv.Name = "MnuArticulosConv"
        Me.MnuArticulosConv.Text = "Envasado de Articulos"
        '
        'MnuSalidaCustodia
        '
        Me.MnuSalidaCustodia.Name = "MnuSalidaCustodia"
        Me.MnuSalidaCustodia.Text = "Salida de Articulos en Custodia"
        '
        'MnuMovtosDiariosAlmacen
        '
        Me.MnuMovtosDiariosAlmacen.Name = "MnuMovtosDiariosAlmacen"
        Me.MnuMovtosDiariosAlmacen.Text = "Movimientos Diarios de Almacen"
        '
        'MnuKardexPorArticulo
        '
        Me.MnuKardexPorArticulo.Name = "MnuKardexPorArticulo"
        Me.MnuKardexPorArticulo.Text = "Kardex por Articulo"
        '
        'MnuKardexPedimentoArticulo
        '
        Me.MnuKardexPedimentoArticulo.Name = "MnuKardexPedimentoArticulo"
        Me.MnuKardexPedimentoArticulo.Text = "Kardex por Pedimento"
        '
        'MnuOperPorEstructura
        '
        Me.MnuOperPorEstructura.Name = "MnuOperPorEstructura"
        Me.MnuOperPorEstructura.Text = "Operaciones por Estructura"
        '
        'MnuActivos
        '
        Me.MnuActivos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuGasolinas})
        Me.MnuActivos.Name = "MnuActivos"
        Me.MnuActivos.Text = "A&ctivos"
        '
        'MnuGasolinas
        '
        Me.MnuGasolinas.Name = "MnuGasolinas"
        Me.MnuGasolinas.Text = "Solicitudes de Gasolina"
        'MnuCatalogos
        '
        Me.MnuCatalogos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuArticulos, Me.MnuArticulosSinInv, Me.MnuMarcas})
        Me.MnuCatalogos.Name = "MnuCatalogos"
        Me.MnuCatalogos.Text = "Ca&tálogos"
        '
        'MnuArticulos
        '
        Me.MnuArticulos.Name = "MnuArticulos"
        Me.MnuArticulos.Text = "Articulos"
        '
        'MnuArticulosSinInv
        '
        Me.MnuArticulosSinInv.Name = "MnuArticulosSinInv"
        Me.MnuArticulosSinInv.Text = "Articulos sin Inventario"
        '
        'MnuMarcas
        '
        Me.MnuMarcas.Name = "MnuMarcas"
        Me.MnuMarcas.Text = "Marcas"
        '
        'LblEmpresa
        '
        Me.LblEmpresa.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LblEmpresa.Name = "LblEmpresa"
        Me.LblEmpresa.Text = "Empresa"
        '
        'CboEmpresas
        '
        Me.CboEmpresas.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CboEmpresas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboEmpresas.Name = "CboEmpresas"
        Me.CboEmpresas.Size = New System.Drawing.Size(140, 23)
        '
        'MdiPrincipal
        '
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.MenuPrincipal)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuPrincipal
        Me.Name = "MdiPrincipal"
        Me.Text = "calvaTix"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuPrincipal.ResumeLayout(False)
        Me.MenuPrincipal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MenuPrincipal As System.Windows.Forms.MenuStrip
    Friend WithEvents MnuArchivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSalir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuAlmacen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPartesContenidores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTraspasos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTraspasosTodoTipoSuc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTraspasosSucursal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTraspasosEnviados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuTraspasosRecibidos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSeguimientoPedidos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPedidosVtaBackOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRecepcionPedidos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuEntradaPorAjuste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuDevolucionProveedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInventarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuExistenciasvsObjetivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPedidosServicioTaller As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuEntregaArtRegalo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuCRM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuActividadesUsuario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuResponderActividad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInvFisicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuReparto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuOrdenesReparto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPeriodosEntrega As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuConfiguracionReparto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuConfiguracionEntrega As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuEntregas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSalidas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuVehiculoRenta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuVehiculoRentaAbrir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuVehiculoRentaGuardar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuVehiculoRentaActivar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuVehiculoRentaDesactivar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuVehiculoRentaCerrar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuMovtosDiariosAlmacen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuConversionProductos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuArticulosConv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuSalidaCustodia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuKardexPorArticulo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuKardexPedimentoArticulo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuOperPorEstructura As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuActivos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuGasolinas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuCatalogos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuArticulos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuArticulosSinInv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuMarcas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblEmpresa As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CboEmpresas As System.Windows.Forms.ToolStripComboBox
End Class
