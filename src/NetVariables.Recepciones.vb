''' <summary>What the selection dialogs of the receipts and returns leave for their screen.</summary>
Partial Public Module NetVariables

    ''' <summary>The purchase order chosen in frmSelOrdenCompra and its concept ("" when none).</summary>
    Public sOC_Sel As String = ""
    Public sConcepto_OC_Sel As String = ""

    ''' <summary>The receipt chosen in frmSelRecPed and its concept ("" when none).</summary>
    Public selMovtoRecPed As String = ""
    Public selConceptoRecPed As String = ""

End Module
