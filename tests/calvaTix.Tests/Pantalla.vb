Imports System.Reflection

''' <summary>
''' Drives the modal windows that a job opens, as a user would: each message box is answered
''' (its text kept in Mensajes) and each other new modal window is handed to the next step.
''' </summary>
Public Class Pantalla

    Public ReadOnly Mensajes As New List(Of String)
    ''' <summary>The button a message box is answered with, where it has it.</summary>
    Public Respuesta As DialogResult = DialogResult.Yes
    Private ReadOnly Pasos As Queue(Of Action(Of Form))
    Private ReadOnly Vistos As New HashSet(Of Form)

    Public Sub New(ByVal ParamArray Pasos() As Action(Of Form))
        Me.Pasos = New Queue(Of Action(Of Form))(Pasos)
    End Sub

    Public Sub Correr(ByVal Cuerpo As Action)
        For Each f As Form In Application.OpenForms
            Vistos.Add(f)
        Next
        Dim Reloj As New Timer With {.Interval = 50}
        AddHandler Reloj.Tick, AddressOf Revisar
        Reloj.Start()
        Try
            Cuerpo()
        Finally
            Reloj.Dispose()
        End Try
    End Sub

    Private Sub Revisar(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Vistos.Contains(f) OrElse Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Vistos.Add(f)
                Dim Campo = Function(n As String) f.GetType().GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Mensajes.Add(CStr(Campo("msgbox_text")))
                Dim Botones = CType(Campo("buttons"), Button()).Where(Function(b) b IsNot Nothing).ToList()
                Dim Boton = Botones.FirstOrDefault(Function(b) b.DialogResult = Respuesta OrElse b.Text.Replace("&", "") = Respuesta.ToString())
                If Boton Is Nothing Then Boton = Botones(0)
                f.BeginInvoke(New MethodInvoker(AddressOf Boton.PerformClick))
            ElseIf f.Modal AndAlso Pasos.Count > 0 Then
                Vistos.Add(f)
                Dim Paso As Action(Of Form) = Pasos.Dequeue()
                f.BeginInvoke(New MethodInvoker(Sub() Paso(f)))
            End If
        Next
    End Sub

    ''' <summary>The control of a window by its name.</summary>
    Public Shared Function Control(Of T As Control)(ByVal Forma As Control, ByVal Nombre As String) As T
        Return CType(Forma.Controls.Find(Nombre, True)(0), T)
    End Function

End Class
