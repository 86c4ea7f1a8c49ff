Imports System.Data.SqlClient

''' <summary>
''' The dimensions (length, width and height in cm) and weight (kg) of an article for a company,
''' kept in alm.ArticulosDimensiones: shown on opening, written by Guardar.
''' </summary>
Public Class frmArticulosDimensiones

    ''' <summary>
    ''' Trimmed company key, used together with the article to find the row in both the load and the
    ''' save.
    ''' </summary>
    Private ReadOnly sEmpresa As String

    Public Sub New(ByVal sArticulo As String, ByVal sDescripcion As String, ByVal sEmpresa As String)
        InitializeComponent()
        lblArticulo.Text = Trim(sArticulo)
        lblDescripcion.Text = Trim(sDescripcion)
        Me.sEmpresa = Trim(sEmpresa)
    End Sub

    Private Sub frmArticulosDimensiones_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Glb_cnnServer must already be open. The Using block closes the reader so the shared
        ' connection is free again. When no row matches, the four boxes keep their designer
        ' values.
        Dim Cmd As New SqlCommand("Select Largo, Ancho, Alto, Peso From alm.ArticulosDimensiones Where Id_Empresa = @Id_Empresa And Articulo = @Articulo", Glb_cnnServer)
        Cmd.Parameters.AddWithValue("@Id_Empresa", sEmpresa)
        Cmd.Parameters.AddWithValue("@Articulo", lblArticulo.Text)
        Using Dr As SqlDataReader = Cmd.ExecuteReader()
            If Dr.Read() Then
                txtLargo.Text = CDec(Dr("Largo")).ToString
                txtAncho.Text = CDec(Dr("Ancho")).ToString
                txtAlto.Text = CDec(Dr("Alto")).ToString
                txtPeso.Text = CDec(Dr("Peso")).ToString
            End If
        End Using
    End Sub

    Private Sub Medida_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLargo.KeyPress, txtAncho.KeyPress, txtAlto.KeyPress, txtPeso.KeyPress
        Key_NumerosyDecimal(CType(sender, TextBox), e)
    End Sub

    Private Sub CmdGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdGuardar.Click
        ' Val reads only the leading number and uses a period as the decimal sign, so "2.5cm"
        ' gives 2.5, while empty or "abc" gives 0. Any value that is zero or less stops the save.
        If Val(txtLargo.Text) <= 0 Or Val(txtAncho.Text) <= 0 Or Val(txtAlto.Text) <= 0 Or Val(txtPeso.Text) <= 0 Then
            MsgBox("Captura el Largo, Ancho, Alto y Peso del Articulo", MsgBoxStyle.Exclamation, "Faltan Datos")
            Exit Sub
        End If
        ' Works as an upsert: it tries the update first and inserts only when no row matched this
        ' company and article.
        Dim Cmd As New SqlCommand("Update alm.ArticulosDimensiones Set Largo = @Largo, Ancho = @Ancho, Alto = @Alto, Peso = @Peso, Fum = GetDate(), Id_Usuario = @Id_Usuario" &
                                  " Where Id_Empresa = @Id_Empresa And Articulo = @Articulo", Glb_cnnServer)
        ' The stored value is the same Val result that passed the check, so "2.5cm" is saved as
        ' 2.5.
        Cmd.Parameters.AddWithValue("@Largo", CDec(Val(txtLargo.Text)))
        Cmd.Parameters.AddWithValue("@Ancho", CDec(Val(txtAncho.Text)))
        Cmd.Parameters.AddWithValue("@Alto", CDec(Val(txtAlto.Text)))
        Cmd.Parameters.AddWithValue("@Peso", CDec(Val(txtPeso.Text)))
        Cmd.Parameters.AddWithValue("@Id_Usuario", Glb_Usuario)
        Cmd.Parameters.AddWithValue("@Id_Empresa", sEmpresa)
        Cmd.Parameters.AddWithValue("@Articulo", lblArticulo.Text)
        ' ExecuteNonQuery returns the rows affected. The insert reuses this command, so all seven
        ' parameters added above carry over to the new CommandText.
        If Cmd.ExecuteNonQuery() = 0 Then
            Cmd.CommandText = "Insert Into alm.ArticulosDimensiones (Id_Empresa, Articulo, Largo, Ancho, Alto, Peso, Fum, Id_Usuario)" &
                              " Values (@Id_Empresa, @Articulo, @Largo, @Ancho, @Alto, @Peso, GetDate(), @Id_Usuario)"
            Cmd.ExecuteNonQuery()
        End If
        MsgBox("Las Dimensiones del Articulo se Guardaron Correctamente", MsgBoxStyle.Information, "Dimensiones Guardadas")
        ' The form closes only after a save. A failed check returns earlier and leaves it open for
        ' correction.
        Close()
    End Sub

    Private Sub CmdCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCerrar.Click
        Close()
    End Sub

End Class
