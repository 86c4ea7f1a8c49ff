' The table of the operations-by-structure report (frmOperPorEstructura), in the typed DataSet of
' the warehouse reports.
Partial Public Class dsAlmacen

    ''' <summary>The movement lines of the articles of a structure level (division, department, family).</summary>
    Partial Public Class rptOperPorEstructuraDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            Me.TableName = "rptOperPorEstructura"
            Me.Columns.Add("Id_Sucursal", GetType(String))
            Me.Columns.Add("Movimiento", GetType(String))
            Me.Columns.Add("Articulo", GetType(String))
            Me.Columns.Add("Nombre", GetType(String))
            Me.Columns.Add("Division", GetType(String))
            Me.Columns.Add("NomDivision", GetType(String))
            Me.Columns.Add("Depto", GetType(String))
            Me.Columns.Add("NomDepto", GetType(String))
            Me.Columns.Add("Familia", GetType(String))
            Me.Columns.Add("NomFamilia", GetType(String))
            Me.Columns.Add("Cantidad", GetType(String))
            Me.Columns.Add("Entrada", GetType(String))
            Me.Columns.Add("Salida", GetType(String))
            Me.Columns.Add("Costo", GetType(String))
        End Sub
    End Class

End Class
