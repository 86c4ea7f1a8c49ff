''' <summary>
''' The values that the CRM activity screens (frmActividadesUsuario) hand between their grids and
''' the helpers of Conexiones.
''' </summary>
Partial Module NetVariables

    ' The activity (GridActividades) or assignment (GridEncargos) whose button was clicked.
    Public idAct As String = ""
    Public idEnc As String = ""

    ' CambiaEstatusActividadCRM: the status it set, and True once it set one.
    Public EstatusActividadNew As String = ""
    Public RefrescaEstatusActividadNew As Boolean

    ' The comment counters of one activity (all, read, unread), as its grid row shows them.
    Public ComActTot As Integer
    Public ComActLeidos As Integer
    Public ComActNOLeidos As Integer
    Public ComEncTot As Integer
    Public ComEncLeidos As Integer
    Public ComEncNOLeidos As Integer

End Module
