Imports System.Data.SqlClient
Imports System.Reflection

''' <summary>
''' The CFDI of transfer of the transfers hub (FrmTraspasos, sent tab) and its Carta Porte
''' (FrmTrasladoCartaPorte), on the requests of GDL that db/08-cfdi.sql seeds: C08-S1 to C08-S4
''' sent by MTY with their posted TRAENV C08-E1 to C08-E4 (articles 100001 x 2 and 200001 x 5),
''' C08-S4 already with its CFDI and XML, C08-S5 accepted and not sent.
''' </summary>
<Collection("Pantallas")>
Public Class CfdiTrasladoTests

    ''' <summary>
    ''' Logs in as ROOT, opens the transfers hub from the main window's menu, switches to the sent
    ''' tab and lists what MTY sent. Each test calls it and closes the form in Finally.
    ''' </summary>
    Private Shared Function Hub() As FrmTraspasos
        Dim P As New Pantalla(Sub(v)
                                  Pantalla.Control(Of TextBox)(v, "txtUsuario").Text = "ROOT"
                                  Pantalla.Control(Of TextBox)(v, "txtPassword").Text = "A"
                                  Pantalla.Control(Of Button)(v, "btnVerificar").PerformClick()
                              End Sub)
        Dim Acceso As Boolean
        ' The login result is asserted here, and the main window is the My.Forms default instance
        ' rather than a new one.
        P.Correr(Sub() Acceso = Global.calvaTix.My.MyApplication.Acceder())
        Assert.True(Acceso)
        Dim Principal As MdiPrincipal = Global.calvaTix.My.MyProject.Forms.MdiPrincipal
        Principal.Show()
        Principal.MnuTraspasosSucursal.PerformClick()
        Dim F = Principal.MdiChildren.OfType(Of FrmTraspasos)().Single()
        F.btnTabTraEnv.PerformClick()
        F.CboSucursalOriConsultaE.Text = "MTY"
        Pantalla.Control(Of Button)(F, "cmdRefrescar").PerformClick()
        Return F
    End Function

    ''' <summary>The sent tab's row of the request, made current.</summary>
    Private Shared Function Fila(ByVal F As FrmTraspasos, ByVal Movimiento As String) As DataGridViewRow
        ' The row is matched on ColEMovimiento and made current for the generate button. Single
        ' fails on a missing or repeated movement. The tests call this again after generating so
        ' they read the refreshed row.
        Dim R = F.GridEnviados.Rows.Cast(Of DataGridViewRow).Single(Function(x) CStr(x.Cells("ColEMovimiento").Value) = Movimiento)
        F.GridEnviados.CurrentCell = R.Cells("ColEMovimiento")
        Return R
    End Function

    Private Shared Function Escalar(ByVal Sql As String) As Object
        ' Returns the first column of the first row on the shared connection Glb_cnnServer.
        Return New SqlCommand(Sql, Glb_cnnServer).ExecuteScalar()
    End Function

    Private Shared Sub Generar(ByVal F As FrmTraspasos, ByVal P As Pantalla)
        P.Correr(Sub() Pantalla.Control(Of Button)(F, "btnGenerarCfdiTraslado").PerformClick())
    End Sub

    ''' <summary>A request, and a TRAENV captured on its own (as the sent tab lists it after the requests).</summary>
    <Theory>
    <InlineData("C08-S1")>
    <InlineData("C08-E1")>
    Public Sub SinCartaPorteSeRegistraElTrasladoYSuXmlLlevaLosArticulos(ByVal Movimiento As String)
        Dim F = Hub()
        Try
            Fila(F, Movimiento)
            ' This is the seeded precondition: generation is allowed only for a row whose status
            ' is ACTUALIZAD.
            Assert.Equal("ACTUALIZAD", F.GridEnviados.CurrentRow.Cells("ColEEstatus").Value)
            Pantalla.Control(Of RadioButton)(F, "rbSinCartaPorte").Checked = True
            Dim P As New Pantalla
            ' Without Carta Porte no dialog needs handling and no message may appear.
            Generar(F, P)
            Assert.Empty(P.Mensajes)
            Dim R = Fila(F, Movimiento)
            ' A successful run gives a CFDT-prefixed movement and shows "Ver" in the XML column.
            Assert.StartsWith("CFDT", CStr(R.Cells("ColMovimiento_CFDI_Traslado").Value))
            Assert.Equal("Ver", R.Cells("ColCFDI_XML").Value)
            Dim Xml = CStr(R.Cells("ColXMLTraslado").Value)
            Assert.Contains("TipoDeComprobante=""T""", Xml)
            ' Each seeded article appears in the XML with its posted quantity: 100001 with 2 and
            ' 200001 with 5.
            Assert.Contains("NoIdentificacion=""100001"" Cantidad=""2""", Xml)
            Assert.Contains("NoIdentificacion=""200001"" Cantidad=""5""", Xml)
            Assert.DoesNotContain("CartaPorte", Xml)
            ' The XML shown in the grid must equal the one stored in Cfdi_Traslados.
            Assert.Equal(Xml, CStr(Escalar("Select Xml From Cfdi_Traslados Where Movimiento = '" & Movimiento & "'")))
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ConCartaPorteSeGuardanMercanciasUbicacionesOperadorYTransporteYElXmlLosLleva()
        Dim F = Hub()
        Try
            Fila(F, "C08-S2")
            Pantalla.Control(Of RadioButton)(F, "rbConCartaPorte").Checked = True
            Dim P As New Pantalla(Sub(v)
                                      Dim D = CType(v, FrmTrasladoCartaPorte)
                                      D.btnImportar.PerformClick()
                                      D.txtDescripcion.Text = "TARIMA DE MADERA" : D.txtCantidad.Text = "3" : D.txtPeso.Text = "45"
                                      D.btnGuardarMercancia.PerformClick()
                                      D.txtDescripcion.Text = "CAJA VACIA" : D.txtCantidad.Text = "1"
                                      D.btnGuardarMercancia.PerformClick()
                                      ' Rows 0 and 1 are the two imported goods and row 2 is the
                                      ' pallet, so Rows(3) is the empty box; deleting it leaves 3
                                      ' goods.
                                      D.gridMercancias.CurrentCell = D.gridMercancias.Rows(3).Cells("ColDescripcion")
                                      D.btnEliminarMercancia.PerformClick()
                                      For Each S In {"Origen", "Destino"}
                                          Pantalla.Control(Of TextBox)(D, "txtRfc" & S).Text = "ECO010101AAA"
                                          Pantalla.Control(Of TextBox)(D, "txtNombre" & S).Text = "Eagle Comercial " & S
                                          Pantalla.Control(Of ComboBox)(D, "cboEstado" & S).SelectedValue = If(S = "Origen", "NLE", "JAL")
                                          Pantalla.Control(Of TextBox)(D, "txtMunicipio" & S).Text = "039"
                                          Pantalla.Control(Of TextBox)(D, "txtCP" & S).Text = If(S = "Origen", "64000", "44100")
                                          Pantalla.Control(Of TextBox)(D, "txtCalle" & S).Text = "Av. Principal"
                                      Next
                                      D.txtKmDestino.Text = "830"
                                      D.txtRfcOperador.Text = "PEGJ800101AB1" : D.txtNombreOperador.Text = "Juan Perez" : D.txtLicencia.Text = "LIC123"
                                      D.cboTipoFigura.SelectedValue = "01"
                                      D.cboPermSCT.SelectedValue = "TPAF01" : D.txtNumPermSCT.Text = "PERM-77" : D.cboConfVehicular.SelectedValue = "C3"
                                      D.txtPlaca.Text = "AB1234C" : D.txtAnioModelo.Text = "2020" : D.txtPesoVehicular.Text = "12"
                                      D.txtAseguradora.Text = "Seguros MX" : D.txtPoliza.Text = "POL-9"
                                      D.btnAceptar.PerformClick()
                                  End Sub)
            Generar(F, P)
            ' The import count is the only message, so the accept passed every check.
            Assert.Equal({"Se importaron 2 mercancías"}, P.Mensajes)
            ' The Carta Porte key links the stored goods (3) and locations (2, origin and
            ' destination) to this transfer.
            Dim Llave = CStr(Escalar("Select LlaveCartaPorte From Cfdi_Traslados Where Movimiento = 'C08-S2' And CartaPorte = 1"))
            Assert.Equal(3L, CLng(Escalar("Select Count(*) From ccp.Mercancias Where Llave = '" & Llave & "'")))
            Assert.Equal(2L, CLng(Escalar("Select Count(*) From ccp.Ubicaciones Where Llave = '" & Llave & "'")))
            Dim Xml = CStr(Fila(F, "C08-S2").Cells("ColXMLTraslado").Value)
            Assert.Contains("cartaporte31:CartaPorte Version=""3.1""", Xml)
            Assert.Contains("TipoUbicacion=""Origen""", Xml)
            Assert.Contains("DistanciaRecorrida=""830""", Xml)
            Assert.Contains("CodigoPostal=""44100""", Xml)
            Assert.Contains("NumTotalMercancias=""3""", Xml)
            Assert.Contains("Descripcion=""TARIMA DE MADERA""", Xml)
            ' The deleted good must not reach the XML.
            Assert.DoesNotContain("CAJA VACIA", Xml)
            Assert.Contains("PlacaVM=""AB1234C""", Xml)
            Assert.Contains("RFCFigura=""PEGJ800101AB1""", Xml)
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub VerEscribeElXmlGuardadoEnMisDocumentos()
        Dim F = Hub()
        Try
            Dim R = Fila(F, "C08-S4")
            Assert.Equal("Ver", R.Cells("ColCFDI_XML").Value)
            Dim Ruta = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\XML.XML"
            Dim P As New Pantalla
            ' The protected OnCellContentClick is invoked through reflection to click the "Ver"
            ' cell of the row.
            P.Correr(Sub() F.GridEnviados.GetType().GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.GridEnviados, {New DataGridViewCellEventArgs(F.GridEnviados.Columns("ColCFDI_XML").Index, R.Index)}))
            ' The file written to the Documents folder must hold exactly the grid's XML.
            Assert.Equal(CStr(R.Cells("ColXMLTraslado").Value), My.Computer.FileSystem.ReadAllText(Ruta))
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SeRechazanLoNoActualizadoLoRecibidoYUnSegundoRegistro()
        Dim F = Hub()
        Try
            Dim P As New Pantalla
            Pantalla.Control(Of RadioButton)(F, "rbSinCartaPorte").Checked = True
            ' Three refusals come in order: C08-S5 is not ACTUALIZAD, C08-S4 already has a record,
            ' and the received tab is not allowed.
            Fila(F, "C08-S5")
            Generar(F, P)
            Fila(F, "C08-S4")
            Generar(F, P)
            F.btnTabTraRec.PerformClick()
            Generar(F, P)
            Assert.Equal({"Solo Se Pueden Registrar Traspasos Actualizados ",
                          "El movimiento C08-S4 ya tiene un Registro de Traslado",
                          "No se pueden generar CFDI de traslado para Traspasos recibidos  "}, P.Mensajes)
            ' The refusal for C08-S5 must not leave a row behind.
            Assert.Equal(0L, CLng(Escalar("Select Count(*) From Cfdi_Traslados Where Movimiento = 'C08-S5'")))
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CancelarLaCartaPorteNoGeneraXml()
        Dim F = Hub()
        Try
            Fila(F, "C08-S3")
            Pantalla.Control(Of RadioButton)(F, "rbConCartaPorte").Checked = True
            ' Accepting with no goods is refused. After the import, accepting is refused for the
            ' missing origin RFC, and then the dialog is cancelled.
            Dim P As New Pantalla(Sub(v)
                                      Dim D = CType(v, FrmTrasladoCartaPorte)
                                      D.btnAceptar.PerformClick()
                                      D.btnImportar.PerformClick()
                                      D.btnAceptar.PerformClick()
                                      D.btnCancelar.PerformClick()
                                  End Sub)
            Generar(F, P)
            Assert.Equal({"La Carta Porte no tiene Mercancías", "Se importaron 2 mercancías", "Falta capturar RFC (Origen)"}, P.Mensajes)
            Assert.Equal(0L, CLng(Escalar("Select Count(*) From Cfdi_Traslados Where Movimiento = 'C08-S3'")))
            ' After the cancel, the XML cell stays an empty string.
            Assert.Equal("", Fila(F, "C08-S3").Cells("ColXMLTraslado").Value)
        Finally
            F.Close()
        End Try
    End Sub

End Class
