''' <summary>
''' The queries of the purchase-order tracking screen (FrmSeguimiento_Pedidos): the same generic
''' runner of stored procedures and the same coloured Excel export as consultasGenericas_backOrders.
''' </summary>
Public Class consultasGenericas_transito
    Inherits consultasGenericas_backOrders

End Class
