' The typed DataSet of the warehouse reports (its .xsd is not in the source): the tables that the
' screens fill row by row (NewRow, row("Column") = ..., Rows.Add) and hand to the report with
' SetDataSource. Every column holds text, as the screens write it (amounts already formatted).
Partial Public Class dsAlmacen
    Inherits Global.System.Data.DataSet

    ''' <summary>The lines of a warehouse movement (transfers, receipts, returns, adjustments, daily movements).</summary>
    Partial Public Class RptMovtosAlmacenDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' The columns are created in code, in this order. Screens address cells by these names,
        ''' and a DataRow indexer given an unknown name throws, so renaming a column breaks every
        ''' screen line that writes it.
        ''' </summary>
        Public Sub New()
            Me.TableName = "RptMovtosAlmacen"
            ' Column lookup by name ignores case as long as no two columns differ only in case, so
            ' row("Renglon") reaches this lowercase column too.
            Me.Columns.Add("renglon", GetType(String))
            Me.Columns.Add("TipoMovto", GetType(String))
            Me.Columns.Add("Movimiento", GetType(String))
            Me.Columns.Add("Articulo", GetType(String))
            Me.Columns.Add("Division", GetType(String))
            Me.Columns.Add("Depto", GetType(String))
            Me.Columns.Add("Familia", GetType(String))
            Me.Columns.Add("UnidadVta", GetType(String))
            Me.Columns.Add("Descripcion", GetType(String))
            ' Quantities are stored as text, so any sort on Cantidad or Pedida compares strings.
            ' For example, "10" comes before "9".
            Me.Columns.Add("Cantidad", GetType(String))
            Me.Columns.Add("Pedida", GetType(String))
            Me.Columns.Add("Costo", GetType(String))
            ' The amount columns hold already formatted text, such as "1,250.00". The table does
            ' no arithmetic, so any total needs the text converted back to numbers first.
            Me.Columns.Add("SubTotal", GetType(String))
            Me.Columns.Add("Descuento", GetType(String))
            Me.Columns.Add("ImpIva", GetType(String))
            Me.Columns.Add("Importe", GetType(String))
            Me.Columns.Add("Iva", GetType(String))
            Me.Columns.Add("PorcDescuento", GetType(String))
        End Sub

        ''' <summary>
        ''' DataTable.NewRow goes through this override, so every row created by NewRow on this
        ''' table is a RptMovtosAlmacenRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RptMovtosAlmacenRow(builder)
        End Function

        ''' <summary>
        ''' This returns the same type that NewRowFromBuilder creates, and the two must stay in
        ''' agreement.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RptMovtosAlmacenRow)
        End Function
    End Class

    Partial Public Class RptMovtosAlmacenRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The builder comes from the table, so these rows are created through the table's NewRow
        ''' and not directly.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
    End Class

    ''' <summary>The lines of a product conversion: what goes out (S) and what comes in (E).</summary>
    Partial Public Class RptMovtoConverAlmacenDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Each row carries both sides of the conversion for one Movimiento. The S columns hold the
        ''' outgoing line and the E columns the incoming one. This table has no row-type overrides,
        ''' so NewRow returns a plain DataRow.
        ''' </summary>
        Public Sub New()
            Me.TableName = "RptMovtoConverAlmacen"
            Me.Columns.Add("Movimiento", GetType(String))
            Me.Columns.Add("RenglonS", GetType(String))
            Me.Columns.Add("ArticuloS", GetType(String))
            Me.Columns.Add("CantidadS", GetType(String))
            Me.Columns.Add("CostoS", GetType(String))
            Me.Columns.Add("RenglonE", GetType(String))
            Me.Columns.Add("ArticuloE", GetType(String))
            Me.Columns.Add("CantidadE", GetType(String))
            Me.Columns.Add("CostoE", GetType(String))
        End Sub
    End Class

    ''' <summary>A workshop service order and its lines, and the article catalogue.</summary>
    Partial Public Class dtPedidosAlmacenDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' One row mixes order header (company, workshop, machine, client), line (article,
        ''' quantities) and company and catalogue columns, so header values repeat on every line.
        ''' Any column a screen leaves unset stays DBNull.
        ''' </summary>
        Public Sub New()
            Me.TableName = "dtPedidosAlmacen"
            Me.Columns.Add("Id_Empresa", GetType(String))
            Me.Columns.Add("Taller", GetType(String))
            Me.Columns.Add("Almacen", GetType(String))
            Me.Columns.Add("Movimiento", GetType(String))
            Me.Columns.Add("Folio", GetType(String))
            Me.Columns.Add("FechaRecepcion", GetType(String))
            Me.Columns.Add("Id_Maquinaria", GetType(String))
            Me.Columns.Add("TipoMaquinaria", GetType(String))
            Me.Columns.Add("Marca", GetType(String))
            Me.Columns.Add("Modelo", GetType(String))
            Me.Columns.Add("Serie", GetType(String))
            Me.Columns.Add("Id_Cliente", GetType(String))
            Me.Columns.Add("Cliente", GetType(String))
            Me.Columns.Add("DirCliente", GetType(String))
            Me.Columns.Add("RFC_Cli", GetType(String))
            Me.Columns.Add("Concepto", GetType(String))
            Me.Columns.Add("Pedido", GetType(String))
            Me.Columns.Add("FechaPedido", GetType(String))
            Me.Columns.Add("Articulo", GetType(String))
            Me.Columns.Add("Descripcion", GetType(String))
            Me.Columns.Add("Cantidad", GetType(String))
            ' No expression links Cantidad, Entregada, Pendiente and Devuelta. Each holds whatever
            ' text the screen writes.
            Me.Columns.Add("Entregada", GetType(String))
            Me.Columns.Add("Pendiente", GetType(String))
            Me.Columns.Add("Devuelta", GetType(String))
            Me.Columns.Add("NombreEmpresa", GetType(String))
            Me.Columns.Add("CiudadEmpresa", GetType(String))
            Me.Columns.Add("DireccionEmpresa", GetType(String))
            Me.Columns.Add("RFCEmpresa", GetType(String))
            Me.Columns.Add("TelefonoEmpresa", GetType(String))
            Me.Columns.Add("Solicita", GetType(String))
            Me.Columns.Add("Autorizo", GetType(String))
            Me.Columns.Add("Mecanico", GetType(String))
            Me.Columns.Add("EsPropia", GetType(String))
            Me.Columns.Add("TipoPedido", GetType(String))
            Me.Columns.Add("Precio", GetType(String))
            Me.Columns.Add("Impuesto", GetType(String))
            Me.Columns.Add("Importe", GetType(String))
            Me.Columns.Add("Autorizacion", GetType(String))
            ' From here on the columns describe the article as a catalogue entry (name, code,
            ' classification, unit, cost, price, status) rather than an order line.
            Me.Columns.Add("Nombre", GetType(String))
            Me.Columns.Add("Codigo", GetType(String))
            Me.Columns.Add("Division", GetType(String))
            Me.Columns.Add("Depto", GetType(String))
            Me.Columns.Add("UnidadVta", GetType(String))
            Me.Columns.Add("Costo_Compra", GetType(String))
            Me.Columns.Add("Precio_Venta", GetType(String))
            Me.Columns.Add("Iva", GetType(String))
            Me.Columns.Add("Comentarios", GetType(String))
            Me.Columns.Add("Estatus", GetType(String))
        End Sub
    End Class

    ''' <summary>The kardex of an article.</summary>
    Partial Public Class rptKardexArticulosDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' Entrada, Salida and Existencia carry quantities, while Debe, Haber and Saldo carry
        ''' values. Any running balance is computed by the screen that fills the rows, not by this
        ''' table.
        ''' </summary>
        Public Sub New()
            Me.TableName = "rptKardexArticulos"
            Me.Columns.Add("Id_Empresa", GetType(String))
            Me.Columns.Add("Id_Sucursal", GetType(String))
            Me.Columns.Add("Fecha", GetType(String))
            Me.Columns.Add("Articulo", GetType(String))
            Me.Columns.Add("Nombre", GetType(String))
            Me.Columns.Add("Tipo", GetType(String))
            Me.Columns.Add("Folio", GetType(String))
            Me.Columns.Add("Entrada", GetType(String))
            Me.Columns.Add("Salida", GetType(String))
            Me.Columns.Add("Existencia", GetType(String))
            Me.Columns.Add("Costo", GetType(String))
            Me.Columns.Add("Debe", GetType(String))
            Me.Columns.Add("Haber", GetType(String))
            Me.Columns.Add("Saldo", GetType(String))
        End Sub
    End Class

    ''' <summary>A delivery order, loaded from the reader of ALM_SP_ImprimeOrdenReparto (its columns come from there).</summary>
    Partial Public Class dtOrdenRepartoDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>
        ''' No columns are declared, so loading from a reader creates every column that reader
        ''' returns. With no primary key, a second load appends rows instead of replacing them, so
        ''' the table has to be cleared between loads.
        ''' </summary>
        Public Sub New()
            Me.TableName = "dtOrdenReparto"
        End Sub
    End Class

End Class
