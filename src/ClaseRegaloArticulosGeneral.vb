''' <summary>
''' The queries of the gift-article deliveries (FrmEntregaArtRegalo, Frm_ModArtRegalo): the same
''' generic runner of stored procedures as consultasGenericas_backOrders.
''' </summary>
Public Class ClaseRegaloArticulosGeneral
    Inherits consultasGenericas_backOrders

End Class
