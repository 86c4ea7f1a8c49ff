''' <summary>
''' Values that the kardex screens hand between their controls and dialogs.
''' </summary>
Partial Public Module NetVariables

    ' True while the pointer is over a kardex screen's exit button, so that leaving the article box
    ' to close the screen does not check the article.
    Public BtnCancelar As Boolean

    ' The customs entry (pedimento) that frmSelPedimento returned ("" when none).
    Public Glb_SelPedimento As String = ""

End Module
