''' <summary>One test for each job of WSTFDClient, against the stand-in service.</summary>
<Collection("Servicio")>
Public Class TrabajosTests
    Private ReadOnly servicio As Servicio

    Public Sub New(servicio As Servicio)
        Me.servicio = servicio
    End Sub

    <Fact>
    Public Sub J01_ConectaDesdeLaConfiguracion()
        ' This covers the three constructors that read App.config: the default endpoint, the
        ' endpoint named WSTFD, and that endpoint with an explicit address. All three must reach
        ' the hosted service.
        Using cliente As New WSTFDClient()
            Assert.True(cliente.ConsultarCreditos(Servicio.Usuario, Servicio.Password).OperacionExitosa)
        End Using
        Using cliente As New WSTFDClient("WSTFD")
            Assert.True(cliente.ConsultarCreditos(Servicio.Usuario, Servicio.Password).OperacionExitosa)
        End Using
        Using cliente As New WSTFDClient("WSTFD", servicio.Direccion.Uri.ToString())
            Assert.True(cliente.ConsultarCreditos(Servicio.Usuario, Servicio.Password).OperacionExitosa)
        End Using
    End Sub

    <Fact>
    Public Sub J02_ConectaSinConfiguracion()
        ' The binding and address are given in code, with no configuration. RfcEmisor must be a
        ' listed Contribuyente for RFCLocalizado to be True.
        Using cliente As New WSTFDClient(New BasicHttpBinding(), servicio.Direccion)
            Assert.True(cliente.ValidarRFCNomina(Servicio.Usuario, Servicio.Password, Servicio.RfcEmisor).RFCLocalizado)
        End Using
    End Sub

    <Fact>
    Public Sub J03_TimbraUnCFDI()
        ' A distinct sello lets the test see that it was copied into SelloCFD.
        Dim respuesta = servicio.Cliente().TimbrarCFDI(Servicio.Usuario, Servicio.Password, Servicio.Cfdi("U0VMTE8="), "")
        Assert.True(respuesta.OperacionExitosa, respuesta.MensajeError)
        Dim cfdi As XNamespace = "http://www.sat.gob.mx/cfd/4"
        ' The timbre must sit inside the Comprobante's Complemento, in the cfd/4 namespace of the
        ' input root, not elsewhere in the document.
        Dim timbre = XDocument.Parse(respuesta.XMLResultado).Root.Element(cfdi + "Complemento").Element(Servicio.Tfd + "TimbreFiscalDigital")
        Assert.Equal("U0VMTE8=", timbre.@SelloCFD)
        Assert.True(Guid.TryParse(timbre.@UUID, Nothing))
        Assert.NotNull(timbre.@FechaTimbrado)
    End Sub

    <Fact>
    Public Sub J04_TimbraDePruebaSinGastarNiGuardar()
        ' TimbresUsados is summed over all packages before and after the test stamp. Equal sums
        ' show nothing was spent, and the failed acuse de envío shows the stamp was not stored.
        Dim antes = servicio.Cliente().ConsultarCreditos(Servicio.Usuario, Servicio.Password).Paquetes.Sum(Function(p) p.TimbresUsados)
        Dim respuesta = servicio.Cliente().TimbrarCFDTestSectorPrimario(Servicio.Usuario, Servicio.Password, Servicio.Cfdi(), "")
        Assert.True(respuesta.OperacionExitosa, respuesta.MensajeError)
        Dim uuid = Servicio.UUID(respuesta.XMLResultado)
        Assert.Equal(antes, servicio.Cliente().ConsultarCreditos(Servicio.Usuario, Servicio.Password).Paquetes.Sum(Function(p) p.TimbresUsados))
        Assert.False(servicio.Cliente().ObtenerAcuseEnvio(Servicio.Usuario, Servicio.Password, uuid).OperacionExitosa)
    End Sub

    <Fact>
    Public Sub J05_CancelaCFDIs()
        Dim uuid = servicio.Timbrar()
        ' The first cancellation of a freshly stamped UUID must report 201.
        Assert.Equal("201", Servicio.Estatus(servicio.Cancelar(uuid), uuid))
    End Sub

    <Fact>
    Public Sub J06_J07_CancelacionAsincronaYSuEstatus()
        Dim uuid = servicio.Timbrar()
        ' The returned Referencia is the only key for the status query. Here that query must
        ' already report Procesada, with an acuse giving the UUID 201.
        Dim solicitud = servicio.Cliente().CancelacionAsincrona(Servicio.Usuario, Servicio.Password, Servicio.RfcEmisor, {uuid}, "Y2xhdmU=", "clave")
        Assert.True(solicitud.OperacionExitosa, solicitud.MensajeError)
        Dim estatus = servicio.Cliente().EstatusCancelacionAsincrona(Servicio.Usuario, Servicio.Password, solicitud.Referencia)
        Assert.True(estatus.OperacionExitosa, estatus.MensajeError)
        Assert.Equal("Procesada", estatus.Estatus)
        Assert.Equal("201", Servicio.Estatus(estatus.XMLAcuse, uuid))
    End Sub

    <Fact>
    Public Sub J08_ObtienePDF()
        Dim uuid = servicio.Timbrar()
        Dim respuesta = servicio.Cliente().ObtenerPDF(Servicio.Usuario, Servicio.Password, uuid, "")
        Assert.True(respuesta.OperacionExitosa, respuesta.MensajeError)
        ' ASCII decoding is enough because the PDF is built from plain text. The date is checked
        ' only to the day, as the start of the FechaTimbrado line.
        Dim pdf = Text.Encoding.ASCII.GetString(Convert.FromBase64String(respuesta.PDFResultado))
        Assert.StartsWith("%PDF-", pdf)
        For Each dato In {uuid, Servicio.RfcEmisor, "XAXX010101000", "1500.00", Date.Today.ToString("yyyy-MM-dd")}
            Assert.Contains(dato, pdf)
        Next
    End Sub

    <Fact>
    Public Sub J09_ObtieneAcuseDeEnvio()
        Dim uuid = servicio.Timbrar()
        Dim respuesta = servicio.Cliente().ObtenerAcuseEnvio(Servicio.Usuario, Servicio.Password, uuid)
        Assert.True(respuesta.OperacionExitosa, respuesta.MensajeError)
        Assert.Equal(uuid, XElement.Parse(respuesta.XMLResultado).@UUID)
    End Sub

    <Fact>
    Public Sub J10_ObtieneAcuseDeCancelacion()
        Dim uuid = servicio.Timbrar()
        ' The UUID is cancelled first, because the acuse de cancelación exists only after a
        ' cancellation and holds the same Folios status, 201.
        servicio.Cancelar(uuid)
        Dim respuesta = servicio.Cliente().ObtenerAcuseCancelacion(Servicio.Usuario, Servicio.Password, uuid)
        Assert.True(respuesta.OperacionExitosa, respuesta.MensajeError)
        Assert.Equal("201", Servicio.Estatus(respuesta.XMLResultado, uuid))
    End Sub

    <Fact>
    Public Sub J11_CambiaPassword()
        Dim cliente = servicio.Cliente()
        ' This test uses the cambio account so demo's password stays valid for every other test.
        ' ObtenerPaquetesClientes looks accounts up by name only, so J16 is unaffected by the new
        ' password.
        Assert.True(cliente.CambiarPassword("cambio", "cambio123", "nueva456").OperacionExitosa)
        Assert.True(cliente.ConsultarCreditos("cambio", "nueva456").OperacionExitosa)
        Assert.False(cliente.ConsultarCreditos("cambio", "cambio123").OperacionExitosa)
    End Sub

    <Fact>
    Public Sub J12_ConsultaComplementoTimbre()
        Dim uuid = servicio.Timbrar()
        Dim respuesta = servicio.Cliente().ConsultarComplementoTimbre(Servicio.Usuario, Servicio.Password, uuid)
        Assert.True(respuesta.OperacionExitosa, respuesta.MensajeError)
        Dim timbre = XElement.Parse(respuesta.XMLResultado)
        Assert.Equal(Servicio.Tfd + "TimbreFiscalDigital", timbre.Name)
        Assert.Equal(uuid, timbre.@UUID)
    End Sub

    <Fact>
    Public Sub J13_ConsultaTimbrePorReferencia()
        Dim referencia = Guid.NewGuid().ToString()
        Dim uuid = servicio.Timbrar(referencia)
        Dim respuesta = servicio.Cliente().ConsultarTimbrePorReferencia(Servicio.Usuario, Servicio.Password, referencia)
        Assert.True(respuesta.OperacionExitosa, respuesta.MensajeError)
        Assert.Equal(uuid, Servicio.UUID(respuesta.XMLResultado))
    End Sub

    <Fact>
    Public Sub J14_ConsultaCreditos()
        ' These values are read before stamping so that Anual's TimbresUsados can be compared with
        ' one more. This holds because tests in the collection run one after another.
        Dim antes = servicio.Cliente().ConsultarCreditos(Servicio.Usuario, Servicio.Password).Paquetes
        servicio.Timbrar()
        Dim despues = servicio.Cliente().ConsultarCreditos(Servicio.Usuario, Servicio.Password).Paquetes
        ' This expects demo's packages in datos.xml to be listed as Vencido, then Anual. Only
        ' Anual is vigente, so it is EnUso. For example, with 12 used before the stamp, the result
        ' is 13 used and 487 left out of 500.
        Assert.Equal({"Vencido", "Anual"}, despues.Select(Function(p) p.Paquete))
        Assert.Equal({False, True}, despues.Select(Function(p) p.Vigente))
        Assert.Equal({False, True}, despues.Select(Function(p) p.EnUso))
        Assert.Equal({0, antes(1).TimbresUsados + 1}, despues.Select(Function(p) p.TimbresUsados))
        Assert.Equal(500 - despues(1).TimbresUsados, despues(1).TimbresRestantes)
        Assert.Equal(New Date(2099, 12, 31), despues(1).FechaVencimiento.Value)
    End Sub

    <Fact>
    Public Sub J15_ConsultaComprobantes()
        ' One second earlier is needed because FechaTimbrado is cut to whole seconds. A stamp at
        ' 10:00:05.900 is recorded as 10:00:05, which would fall before a desde of 10:00:05.700.
        Dim desde = Date.Now.AddSeconds(-1)
        Dim primero = servicio.Timbrar()
        Dim segundo = servicio.Timbrar()
        servicio.Cancelar(primero)
        Dim reporte = servicio.Cliente().ConsultarComprobantes(Servicio.Usuario, Servicio.Password, desde, Date.Now.AddMinutes(1), 1)
        Assert.True(reporte.OperacionExitosa, reporte.MensajeError)
        Dim filas = reporte.ListaComprobantes
        ' Rows are numbered from 1 in date order. With filaInicial 1, the page equals the total
        ' only while the period holds at most 100 rows.
        Assert.Equal(Enumerable.Range(1, filas.Length), filas.Select(Function(f) f.NoFila))
        Assert.Equal(filas.Length, reporte.TotalComprobantesPeriodo)
        ' OrderBy is stable, so two stamps in the same second keep their stamping order. That puts
        ' primero (Cancelado) before segundo (Vigente).
        Assert.Equal({"Cancelado", "Vigente"}, filas.Where(Function(f) f.UUID = primero OrElse f.UUID = segundo).Select(Function(f) f.Estado))
        ' Starting at row 2 must give the same rows without the first one.
        Dim resto = servicio.Cliente().ConsultarComprobantes(Servicio.Usuario, Servicio.Password, desde, Date.Now.AddMinutes(1), 2)
        Assert.Equal(filas.Skip(1).Select(Function(f) f.UUID), resto.ListaComprobantes.Select(Function(f) f.UUID))
    End Sub

    <Fact>
    Public Sub J16_PaquetesDeVariosClientes()
        ' The agotado account has 0 timbres left in vigente packages and cambio has 5. The unknown
        ' nadie yields a message string, so the Object array mixes integers and strings.
        Dim paquetes = servicio.Cliente().ObtenerPaquetesClientes({"agotado", "cambio", "nadie"})
        Assert.Equal(Of Object)(0, paquetes(0))
        Assert.Equal(Of Object)(5, paquetes(1))
        Assert.IsType(Of String)(paquetes(2))
    End Sub

    <Fact>
    Public Sub J17_ValidaRFCDeNomina()
        Dim cliente = servicio.Cliente()
        ' The expected flags come from the Contribuyente entries in datos.xml. An RFC of valid
        ' form that is not listed gives RFCLocalizado False with no MensajeError, unlike an RFC of
        ' invalid form.
        Dim cancelado = cliente.ValidarRFCNomina(Servicio.Usuario, Servicio.Password, "CACX7605101P8")
        Assert.Equal({True, True, False, True}, {cancelado.RFCLocalizado, cancelado.Cancelado, cancelado.Subcontratacion, cancelado.UnidadSNCF})
        Dim subcontratado = cliente.ValidarRFCNomina(Servicio.Usuario, Servicio.Password, "AAA010101AAA")
        Assert.Equal({True, False, True, False}, {subcontratado.RFCLocalizado, subcontratado.Cancelado, subcontratado.Subcontratacion, subcontratado.UnidadSNCF})
        Dim desconocido = cliente.ValidarRFCNomina(Servicio.Usuario, Servicio.Password, "BBB010101BB1")
        Assert.Equal("BBB010101BB1", desconocido.RFC)
        Assert.False(desconocido.RFCLocalizado)
        Assert.Null(desconocido.MensajeError)
    End Sub
End Class
