' Builds the query behind the transfer-request grid and switches its action buttons on or off.
' Refreshing reruns RellenaGrid, which is not shown here. EstableceSql returns one SELECT over
' movtosinvent for the current company and date range, limited to SOLTRA rows. Each request is
' chained to its updated sent and received transfers.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Guifreaks.NavigationBar

Partial Public Class FrmTraspasos
    Inherits System.Windows.Forms.Form

    Private Sub ActivaAcciones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdConsultar.Enabled = True
        cmdEliminar.Enabled = True
        cmdRefrescar.Enabled = True
        BtnExportarAExcel.Enabled = True
    End Sub
    Private Sub DesActivaAcciones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdConsultar.Enabled = False
        cmdEliminar.Enabled = False
        cmdRefrescar.Enabled = False
        BtnExportarAExcel.Enabled = False
    End Sub
    Private Sub CmdRefrescar_Click(sender As Object, e As EventArgs) Handles cmdRefrescar.Click
        RellenaGrid()
    End Sub
    Private Function EstableceSql() As String
        Dim Sql_Text As String = " Select SOL.Movimiento,"
        Sql_Text &= " SOL.Tipo as TipoMovimiento,"
        Sql_Text &= " SOL.Folio as FolioAlmacen,"
        Sql_Text &= " SOL.id_sucursal as SucOrigen, "
        Sql_Text &= " SOL.id_sucursal1 as SucDestino,"
        Sql_Text &= " SOL.estatus,"
        Sql_Text &= " coalesce(ENV.movimiento,'') TraEnv,"
        Sql_Text &= " coalesce(REC.movimiento,'') TraRec,"
        Sql_Text &= " SOL.fecha, "
        Sql_Text &= " coalesce(SOL.coment2,'') as Comentarios, coalesce(SOL.renglones,0) as Renglones,"
        Sql_Text &= " coalesce(SOL.cantart,0) as CantArt , coalesce(SOL.costo,0)  as Subtotal,"
        Sql_Text &= " coalesce(SOL.ivacosto,0) as ImpIva, 0 as Descuento,"
        ' Null cost or tax counts as zero, for example 100 + 16 gives 116; Descuento is a constant
        ' 0.
        Sql_Text &= " coalesce(SOL.costo,0) + coalesce(SOL.ivacosto,0) as Importe,"
        Sql_Text &= "  SOL.fum, SOL.id_usuario"
        Sql_Text &= " From  movtosinvent SOL"
        ' Only a TRAENV row with status ACTUALIZAD is linked through SOL.movimiento1, and the
        ' coalesce above turns a missing match into an empty string.
        Sql_Text &= " Left Join MovtosInvent ENV ON SOL.movimiento1 = ENV.movimiento AND ENV.estatus='ACTUALIZAD' AND ENV.tipo='TRAENV'"
        ' REC hangs off ENV.movimiento1, so a receipt can appear only when a sent transfer was
        ' matched first.
        Sql_Text &= "  Left Join MovtosInvent REC ON ENV.movimiento1 = REC.movimiento AND REC.estatus='ACTUALIZAD' AND REC.tipo='TRAREC'"
        Sql_Text &= " Where "
        Sql_Text &= "  SOL.Id_Empresa ='" & Glb_Id_Empresa.Trim & "' "

        'Si hay movimiento importa solo el movimento 
        If txtMovimientoConsulta.Text.Trim.Length > 0 Then
            ' A typed movement number replaces both branch filters, but the date, status and type
            ' filters below still apply. Quotes are doubled to keep the literal intact.
            Sql_Text &= " And SOL.Movimiento= '" & txtMovimientoConsulta.Text.Trim.Replace("'", "''") & "'"
            '________________________
            'Toma en cuenta Sucursal
            '________________________
        Else
            If CboSucursalOriConsultaE.SelectedValue <> 0 Then
                ' The filter is added only when SelectedValue is nonzero, yet the comparison uses
                ' the combo's displayed text.
                Sql_Text &= " And SOL.Id_sucursal   = '" & CboSucursalOriConsultaE.Text.Trim.Replace("'", "''") & "'"
            End If
            If cboSucursalDesConsultaE.SelectedValue <> 0 Then
                Sql_Text &= " And SOL.Id_sucursal1   = '" & cboSucursalDesConsultaE.Text.Trim.Replace("'", "''") & "'"
            End If
        End If

        '________________________
        'Toma en cuenta Fechas
        '________________________        
        Sql_Text &= " And SOL.Fecha BETWEEN '" & Pub_FechayHora_Str(DpFechaIni.Value, 1) & "' AND '" & Pub_FechayHora_Str(DpFechaFin.Value, 2) & "' "

        '________________________
        'Toma en cuenta Estatus
        '________________________
        If CboEstatusConsulta.Text.Trim.ToUpper <> "TODOS" And CboEstatusConsulta.Text.Trim.ToUpper <> "TODAS" Then
            Sql_Text &= " And SOL.Estatus = '" & CboEstatusConsulta.Text.Trim.Replace("'", "''") & "'"
        End If
        Sql_Text &= " And SOL.Tipo ='SOLTRA'"
        ' Since every row is SOLTRA, this effectively orders by date.
        Sql_Text &= " Order By Fecha ,TipoMovimiento Asc "
        Return Sql_Text
    End Function

End Class
