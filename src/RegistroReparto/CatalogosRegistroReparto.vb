Namespace RegistroReparto
''' <summary>The catalogues that CatalogoController serves (regrep.Catalogo, @ParIntCatalogo).</summary>
Public Enum CatalogosRegistroReparto
    SucursalesCombo = 1
    Pedidos = 2
    ComboSolicita = 3
    Proveedores = 4
    Empleados = 5
End Enum
End Namespace
