''' <summary>The error paths that the jobs rest on, against the stand-in service.</summary>
<Collection("Servicio")>
Public Class ErroresTests
    ''' <summary>
    ''' This is the shared fixture of the "Servicio" collection. Stamps and password changes made by
    ''' any test stay in its memory, so tests here use fresh GUIDs wherever a referencia or an
    ''' unknown UUID must not collide with earlier ones.
    ''' </summary>
    Private ReadOnly servicio As Servicio

    Public Sub New(servicio As Servicio)
        Me.servicio = servicio
    End Sub

    <Fact>
    Public Sub PasswordIncorrectoSeRechaza()
        ' Each bad-credential call must come back as a response with OperacionExitosa False and a
        ' non-empty MensajeError, not as a fault. The credits call uses an unknown user with the
        ' demo password rather than a wrong password.
        Dim cliente = servicio.Cliente()
        Dim timbrado = cliente.TimbrarCFDI(Servicio.Usuario, "otra", Servicio.Cfdi(), "")
        Dim cancelacion = cliente.CancelarCFDI(Servicio.Usuario, "otra", Servicio.RfcEmisor, {"X"}, "Y2xhdmU=", "clave")
        Dim creditos = cliente.ConsultarCreditos("nadie", Servicio.Password)
        Assert.Equal({False, False, False}, {timbrado.OperacionExitosa, cancelacion.OperacionExitosa, creditos.OperacionExitosa})
        Assert.All({timbrado.MensajeError, cancelacion.MensajeError, creditos.MensajeError}, Sub(m) Assert.False(String.IsNullOrEmpty(m)))
        Assert.NotNull(cliente.ValidarRFCNomina(Servicio.Usuario, "otra", Servicio.RfcEmisor).MensajeError)
    End Sub

    <Fact>
    Public Sub SoloSeTimbraUnComprobanteBienFormado()
        Dim cliente = servicio.Cliente()
        ' The first string is not well-formed XML, so it fails at parsing. The second parses, but
        ' its root is Factura rather than Comprobante.
        For Each cadena In {"<cfdi:Comprobante", "<Factura Total=""1""/>"}
            Dim respuesta = cliente.TimbrarCFDI(Servicio.Usuario, Servicio.Password, cadena, "")
            Assert.False(respuesta.OperacionExitosa)
            Assert.NotNull(respuesta.MensajeError)
        Next
    End Sub

    <Fact>
    Public Sub UnaReferenciaSoloSeUsaUnaVez()
        Dim referencia = Guid.NewGuid().ToString()
        Dim uuid = servicio.Timbrar(referencia)
        ' Repeating the referencia must fail with a message that names it. The lookup that follows
        ' must still return the first stamp's UUID.
        Dim repetida = servicio.Cliente().TimbrarCFDI(Servicio.Usuario, Servicio.Password, Servicio.Cfdi(), referencia)
        Assert.False(repetida.OperacionExitosa)
        Assert.Contains(referencia, repetida.MensajeError)
        Dim guardado = servicio.Cliente().ConsultarTimbrePorReferencia(Servicio.Usuario, Servicio.Password, referencia)
        Assert.Equal(uuid, Servicio.UUID(guardado.XMLResultado))
    End Sub

    <Fact>
    Public Sub UUIDYReferenciaDesconocidosSeRechazan()
        Dim cliente = servicio.Cliente()
        ' This value is upper-cased like issued UUIDs, so each rejection comes from the UUID being
        ' unknown. The same value also serves as an unknown referencia for the two lookups by
        ' referencia.
        Dim desconocido = Guid.NewGuid().ToString().ToUpperInvariant()
        Assert.False(cliente.ObtenerPDF(Servicio.Usuario, Servicio.Password, desconocido, "").OperacionExitosa)
        Assert.False(cliente.ConsultarComplementoTimbre(Servicio.Usuario, Servicio.Password, desconocido).OperacionExitosa)
        Assert.False(cliente.ConsultarTimbrePorReferencia(Servicio.Usuario, Servicio.Password, desconocido).OperacionExitosa)
        Assert.False(cliente.EstatusCancelacionAsincrona(Servicio.Usuario, Servicio.Password, desconocido).OperacionExitosa)
        ' This is a known UUID that was never cancelled, so it has no acuse de cancelación. A PDF
        ' request for it still fails when the logo is not Base64.
        Dim vigente = servicio.Timbrar()
        Assert.False(cliente.ObtenerAcuseCancelacion(Servicio.Usuario, Servicio.Password, vigente).OperacionExitosa)
        Assert.False(cliente.ObtenerPDF(Servicio.Usuario, Servicio.Password, vigente, "no es base64!").OperacionExitosa)
    End Sub

    <Fact>
    Public Sub CadaUUIDDeUnaCancelacionLlevaSuEstatus()
        ' Cancelling cancelado once gives 201, so cancelling it again below gives 202. Cancelling
        ' vigente under the other RFC, XAXX010101000, gives 203 and leaves it uncancelled, which
        ' the acuse check afterwards confirms.
        Dim cancelado = servicio.Timbrar()
        servicio.Cancelar(cancelado)
        Dim vigente = servicio.Timbrar()
        Dim desconocido = Guid.NewGuid().ToString()
        Dim cliente = servicio.Cliente()
        Dim otroEmisor = cliente.CancelarCFDI(Servicio.Usuario, Servicio.Password, "XAXX010101000", {vigente}, "Y2xhdmU=", "clave")
        Assert.Equal("203", Servicio.Estatus(otroEmisor.XMLAcuse, vigente))
        Dim acuse = servicio.Cancelar(cancelado, desconocido)
        Assert.Equal({"202", "205"}, {Servicio.Estatus(acuse, cancelado), Servicio.Estatus(acuse, desconocido)})
        Assert.False(cliente.ObtenerAcuseCancelacion(Servicio.Usuario, Servicio.Password, vigente).OperacionExitosa)
        Assert.False(cliente.CancelarCFDI(Servicio.Usuario, Servicio.Password, Servicio.RfcEmisor, {vigente}, "no es base64!", "clave").OperacionExitosa)
        Assert.False(cliente.CancelacionAsincrona(Servicio.Usuario, Servicio.Password, Servicio.RfcEmisor, {vigente}, "no es base64!", "clave").OperacionExitosa)
    End Sub

    <Fact>
    Public Sub RFCConFormaInvalidaSeRechaza()
        ' AAA0101010AAA fails the RFC form: after AAA and the six digits 010101, the rest, 0AAA,
        ' is four characters where only three are allowed. The rejection leaves RFCLocalizado
        ' False.
        Dim respuesta = servicio.Cliente().ValidarRFCNomina(Servicio.Usuario, Servicio.Password, "AAA0101010AAA")
        Assert.False(respuesta.RFCLocalizado)
        Assert.NotNull(respuesta.MensajeError)
    End Sub

    <Fact>
    Public Sub SinTimbresEnUnPaqueteVigenteNoSeTimbra()
        ' This relies on the agotado account in datos.xml having no vigente package with timbres
        ' left; J16 reads that account's remaining total as 0.
        Dim respuesta = servicio.Cliente().TimbrarCFDI("agotado", "agotado123", Servicio.Cfdi(), "")
        Assert.False(respuesta.OperacionExitosa)
        Assert.NotNull(respuesta.MensajeError)
    End Sub
End Class
