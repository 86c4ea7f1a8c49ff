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
        Me.MnuSeguimientoPedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPedidosVtaBackOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRecepcionPedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuEntradaPorAjuste = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuDevolucionProveedor = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuInventarios = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuExistenciasvsObjetivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuInvFisicos = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblEmpresa = New System.Windows.Forms.ToolStripLabel()
        Me.CboEmpresas = New System.Windows.Forms.ToolStripComboBox()
        Me.MenuPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuPrincipal
        '
        Me.MenuPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuArchivo, Me.MnuAlmacen, Me.MnuTraspasos, Me.MnuInventarios, Me.LblEmpresa, Me.CboEmpresas})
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
        Me.MnuAlmacen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuPartesContenidores, Me.MnuSeguimientoPedidos, Me.MnuPedidosVtaBackOrder, Me.MnuRecepcionPedidos, Me.MnuEntradaPorAjuste, Me.MnuDevolucionProveedor})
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
        Me.MnuTraspasos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuTraspasosTodoTipoSuc})
        Me.MnuTraspasos.Name = "MnuTraspasos"
        Me.MnuTraspasos.Text = "&Traspasos"
        '
        'MnuTraspasosTodoTipoSuc
        '
        Me.MnuTraspasosTodoTipoSuc.Name = "MnuTraspasosTodoTipoSuc"
        Me.MnuTraspasosTodoTipoSuc.Text = "Traspasos entre Sucursales (todos los tipos)"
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
        'MnuInvFisicos
        '
        Me.MnuInvFisicos.Name = "MnuInvFisicos"
        Me.MnuInvFisicos.Text = "Inventarios Fisicos"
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
    Friend WithEvents MnuSeguimientoPedidos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuPedidosVtaBackOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRecepcionPedidos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuEntradaPorAjuste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuDevolucionProveedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInventarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuExistenciasvsObjetivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuInvFisicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblEmpresa As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CboEmpresas As System.Windows.Forms.ToolStripComboBox
End Class
