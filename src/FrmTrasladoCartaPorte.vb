''' <summary>
''' The Carta Porte capture of a transfer's CFDI (issue 8 gives it its behaviour). FrmTraspasos
''' hands it the movement, the Carta Porte type and the customer in the three labels, and reads
''' Movimiento after it closes: True when a transfer record was saved.
''' </summary>
Public Class FrmTrasladoCartaPorte

    Public Movimiento As Boolean

End Class
