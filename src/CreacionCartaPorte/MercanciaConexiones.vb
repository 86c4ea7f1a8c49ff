' Runs the merchandise stored procedures of a carta porte: finding movements to import, importing
' a chosen set, listing and loading rows, saving or deleting one row, and searching the article
' catalog. Queries fill a DataSet through ObtenDataSet and return its first table. Writes add the
' shared output pair with AnadeParametrosSalida, run ExecuteNonQuery and return the success flag,
' passing the message back through the ByRef msgSalida. The carta porte key ties
' MovimientosImportar, MercanciasIncluidas and MercanciaGuarda to one document, while
' MercanciasDetalle and MercanciaElimina work by the row's numeric id.
Imports System.Data
Imports System.Data.SqlClient

Namespace CreacionCartaPorte
Public Class MercanciaConexiones
    Inherits ConexionesCartaPorte
    ''' <summary>
    ''' Searches movements by user, movement type, company, branch, a free filter, folio and date
    ''' range, with the rows already chosen passed in as movtosYaIncluidos. Returns Tables(0), which
    ''' throws if the procedure yields no result set.
    ''' </summary>
    Function MovimientosCatalogo(ByRef usuario As String, ByRef tipoMovimiento As String, ByRef empresa As String, ByRef sucursal As String,
                                 ByRef filtroVariable As String, ByRef folio As String, ByRef fechaInicioBusqueda As DateTime, ByRef fechaFinBusqueda As DateTime,
                                 ByRef movtosYaIncluidos As DataTable) As DataTable
        Dim nombre As String = "ccp.MovimientosParaImportar"
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParCadUsuario", usuario)
        Cm.Parameters("@ParCadUsuario").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadTipoMovimiento", tipoMovimiento)
        Cm.Parameters("@ParCadTipoMovimiento").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        Cm.Parameters("@ParCadEmpresa").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadSucursal", sucursal)
        Cm.Parameters("@ParCadSucursal").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadFiltroVariable", filtroVariable)
        Cm.Parameters("@ParCadFiltroVariable").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadFolio", folio)
        Cm.Parameters("@ParCadFolio").Direction = ParameterDirection.Input
        ' AddWithValue types these as SQL datetime, so a DateTime outside that type's range, such
        ' as DateTime.MinValue, fails when the command runs.
        Cm.Parameters.AddWithValue("@ParDatFechaInicio", fechaInicioBusqueda)
        Cm.Parameters("@ParDatFechaInicio").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParDatFechaFin", fechaFinBusqueda)
        Cm.Parameters("@ParDatFechaFin").Direction = ParameterDirection.Input
        ' AddWithValue sends a DataTable as a table-valued parameter. SQL Server maps its columns
        ' to the procedure's table type by position, so column order and types must match that
        ' type.
        Cm.Parameters.AddWithValue("@ParTabMovtosSeleccionados", movtosYaIncluidos)
        Cm.Parameters("@ParTabMovtosSeleccionados").Direction = ParameterDirection.Input
        Return ObtenDataSet().Tables(0)
    End Function

    ''' <summary>
    ''' Imports the DataTable of selected movements under the carta porte key. The output parameters
    ''' are read only after ExecuteNonQuery, because they hold values only once the procedure has
    ''' run. The Boolean result is the procedure's success bit, and msgSalida receives its message.
    ''' </summary>
    Function MovimientosImportar(ByRef llaveGeneradaCartaPorte As String, ByRef movtos As DataTable, ByRef msgSalida As String) As Boolean
        Dim nombre As String = "ccp.MovimientosImportar"
        CreaSp(nombre)
        ' This procedure takes the key as @ParCadLlaveCartaPorte, while MercanciasIncluidas and
        ' MercanciaGuarda use @ParCadLlaveGeneradaCartaPorte. Each name must match its own
        ' procedure's declaration.
        Cm.Parameters.AddWithValue("@ParCadLlaveCartaPorte", llaveGeneradaCartaPorte)
        Cm.Parameters("@ParCadLlaveCartaPorte").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParTabMovtosSeleccionados", movtos)
        Cm.Parameters("@ParTabMovtosSeleccionados").Direction = ParameterDirection.Input
        AnadeParametrosSalida()
        Cm.ExecuteNonQuery()
        Return ObtenSalida(msgSalida)
    End Function

    ''' <summary>
    ''' Lists the merchandise rows held under one carta porte key as the first result table.
    ''' </summary>
    Function MercanciasIncluidas(ByRef llaveGeneradaCartaPorte As String) As DataTable
        Dim nombre As String = "ccp.MercanciasMovimiento"
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParCadLlaveGeneradaCartaPorte", llaveGeneradaCartaPorte)
        Cm.Parameters("@ParCadLlaveGeneradaCartaPorte").Direction = ParameterDirection.Input
        Return ObtenDataSet().Tables(0)
    End Function

    ''' <summary>
    ''' Loads one merchandise row by its numeric id, the value a Mercancia carries in IdInterno.
    ''' </summary>
    Function MercanciasDetalle(ByRef idInterno As Long) As DataTable
        Dim nombre As String = "ccp.MercanciasCargaMercancia"
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParNumIdInterno", idInterno)
        Cm.Parameters("@ParNumIdInterno").Direction = ParameterDirection.Input
        Return ObtenDataSet().Tables(0)
    End Function

    Function MercanciaGuarda(ByRef m As Mercancia, ByRef msgSalida As String) As Boolean
        Dim nombre As String = "ccp.MercanciaGuarda"
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParCadLlaveGeneradaCartaPorte", m.LlaveGeneradaCartaPorte)
        Cm.Parameters("@ParCadLlaveGeneradaCartaPorte").Direction = ParameterDirection.Input
        ' A new Mercancia carries -1 here unless the caller sets a stored id.
        Cm.Parameters.AddWithValue("@ParNumIdInterno", m.IdInterno)
        Cm.Parameters("@ParNumIdInterno").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParBitEsArticuloInterno", m.EsArticuloEmpresa)
        Cm.Parameters("@ParBitEsArticuloInterno").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadProdServ", m.ClaveProdServ)
        Cm.Parameters("@ParCadProdServ").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadFamiliaSat", m.DescripcionFamiliaSat)
        Cm.Parameters("@ParCadFamiliaSat").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadEmpresa", m.IdEmpresa)
        Cm.Parameters("@ParCadEmpresa").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadArticulo", m.Articulo)
        Cm.Parameters("@ParCadArticulo").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadDescripcionInterna", m.DescripcionArticulo)
        Cm.Parameters("@ParCadDescripcionInterna").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParNumCantidad", m.Cantidad)
        Cm.Parameters("@ParNumCantidad").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadClaveUnidad", m.ClaveUnidad)
        Cm.Parameters("@ParCadClaveUnidad").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadUnidad", m.Unidad)
        Cm.Parameters("@ParCadUnidad").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadDimensiones", m.Dimensiones)
        Cm.Parameters("@ParCadDimensiones").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParBitEsPulgadas", m.EsPulgadas)
        Cm.Parameters("@ParBitEsPulgadas").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParBitEsCentimetros", m.EsCentimetros)
        Cm.Parameters("@ParBitEsCentimetros").Direction = ParameterDirection.Input
        ' RequiereNodoMaterialPeligroso is sent whatever MaterialPeligroso is, and only
        ' MaterialPeligroso controls the block below.
        Cm.Parameters.AddWithValue("@ParBitRequiereNodoMaterialPeligroso", m.RequiereNodoMaterialPeligroso)
        Cm.Parameters("@ParBitRequiereNodoMaterialPeligroso").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParBitMaterialPeligroso", m.MaterialPeligroso)
        Cm.Parameters("@ParBitMaterialPeligroso").Direction = ParameterDirection.Input
        If m.MaterialPeligroso = True Then
            Cm.Parameters.AddWithValue("@ParCadClaveMaterialPeligroso", m.CveMaterialPeligroso)
            Cm.Parameters("@ParCadClaveMaterialPeligroso").Direction = ParameterDirection.Input
            Cm.Parameters.AddWithValue("@ParCadEmbalaje", m.CveEmbalaje)
            Cm.Parameters("@ParCadEmbalaje").Direction = ParameterDirection.Input
            Cm.Parameters.AddWithValue("@ParCadDescripcionEmbalaje", m.DescEmbalaje)
            Cm.Parameters("@ParCadDescripcionEmbalaje").Direction = ParameterDirection.Input
        End If
        Cm.Parameters.AddWithValue("@ParNumPeso", m.Peso)
        Cm.Parameters("@ParNumPeso").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParNumValor", m.Valor)
        Cm.Parameters("@ParNumValor").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParBitMercanciaImportada", m.Importada)
        Cm.Parameters("@ParBitMercanciaImportada").Direction = ParameterDirection.Input
        If m.Importada = True Then
            Cm.Parameters.AddWithValue("@ParCadPedimento", m.Pedimento)
            Cm.Parameters("@ParCadPedimento").Direction = ParameterDirection.Input
            Cm.Parameters.AddWithValue("@ParCadFraccionArancelaria", m.FraccionArancelaria)
            Cm.Parameters("@ParCadFraccionArancelaria").Direction = ParameterDirection.Input
        End If
        AnadeParametrosSalida()
        Cm.ExecuteNonQuery()
        Return ObtenSalida(msgSalida)
    End Function

    Function MercanciaElimina(ByRef idInterno As Long, ByRef msgSalida As String) As Boolean
        Dim nombre As String = "ccp.MercanciaElimina"
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParNumId", idInterno)
        Cm.Parameters("@ParNumId").Direction = ParameterDirection.Input
        AnadeParametrosSalida()
        Cm.ExecuteNonQuery()
        Return ObtenSalida(msgSalida)
    End Function

    ''' <summary>
    ''' Searches the company's article catalog for the user by description text and article id,
    ''' returning the first result table. The procedure decides how empty filters behave.
    ''' </summary>
    Function ArticulosCatalogo(ByRef empresa As String, ByRef usuario As String, ByRef desc As String,
                               ByRef idArticulo As String) As DataTable
        Dim nombre As String = "ccp.ArticulosCatalogo"
        CreaSp(nombre)
        Cm.Parameters.AddWithValue("@ParCadEmpresa", empresa)
        Cm.Parameters("@ParCadEmpresa").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadUsuario", usuario)
        Cm.Parameters("@ParCadUsuario").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadDescripcionArticulo", desc)
        Cm.Parameters("@ParCadDescripcionArticulo").Direction = ParameterDirection.Input
        Cm.Parameters.AddWithValue("@ParCadIdArticulo", idArticulo)
        Cm.Parameters("@ParCadIdArticulo").Direction = ParameterDirection.Input
        Return ObtenDataSet().Tables(0)
    End Function
End Class
End Namespace
