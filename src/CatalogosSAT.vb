Imports System.Data.SqlClient

''' <summary>
''' The SAT catalogues (the tax authority's codes, such as the currencies) that the screens offer
''' in their combos.
''' </summary>
Public Module CatalogosSAT

    ''' <summary>
    ''' Fills a combo with the entries of one SAT catalogue (sCatalogo, e.g. "MONEDA") of
    ''' CatalogosSat: the value is the code (Clave, e.g. "MXN"), the text its description. bTodos
    ''' puts a first "TODOS" entry of value 0.
    ''' </summary>
    Public Sub pubRellenarCboCatalogos(ByVal Cbo As ComboBox, ByVal sCatalogo As String, ByVal bTodos As Boolean)
        Dim Cmd As New SqlCommand("Select Clave As Valor, Descripcion As Texto From CatalogosSat Where Catalogo = @Catalogo Order By Clave", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Catalogo", Trim(sCatalogo))
        LlenaCombo(Cbo, Cmd, If(bTodos, "TODOS", ""))
    End Sub

End Module
