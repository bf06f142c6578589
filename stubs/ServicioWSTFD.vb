' Stand-in for the real WSTFD stamping service, which can't be had here. It implements the
' project's own IWSTFD over its data file (datos.xml) and keeps what it changes in memory. It
' puts no SAT signature on a stamp, and the PDF it writes does not draw the logo.
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single)>
Public Class ServicioWSTFD
    Implements IWSTFD

    Private Const Credenciales As String = "Usuario o contraseña incorrectos"
    Private Const FilasPorPagina As Integer = 100
    Private Const FormatoFecha As String = "yyyy-MM-ddTHH:mm:ss"
    Private Shared ReadOnly Tfd As XNamespace = "http://www.sat.gob.mx/TimbreFiscalDigital"

    Private Class Timbre
        Public Usuario, UUID, Referencia, RfcEmisor, RfcReceptor, Total, Xml, Complemento, AcuseCancelacion As String
        Public Fecha As Date
    End Class

    Private ReadOnly datos As XDocument
    Private ReadOnly timbres As New List(Of Timbre)
    Private ReadOnly cancelaciones As New Dictionary(Of String, String)

    Public Sub New(archivoDatos As String)
        datos = XDocument.Load(archivoDatos)
    End Sub

    ''' <summary>Hosts a service over archivoDatos at direccion with BasicHttpBinding, opened.</summary>
    Public Shared Function Hospedar(direccion As String, archivoDatos As String) As ServiceHost
        Dim host As New ServiceHost(New ServicioWSTFD(archivoDatos), New Uri(direccion))
        host.AddServiceEndpoint(GetType(IWSTFD), New BasicHttpBinding(), "")
        host.Open()
        Return host
    End Function

    Private Function Cuenta(usuario As String, password As String) As XElement
        Return datos.Root.Elements("Cuenta").FirstOrDefault(Function(c) c.@Usuario = usuario AndAlso c.@Password = password)
    End Function

    Private Shared Function Rechazo(Of T As New)(mensaje As String) As T
        Dim respuesta As Object = New T()
        respuesta.MensajeError = mensaje
        Return respuesta
    End Function

    Private Shared Function Exito(Optional xml As String = Nothing, Optional pdf As String = Nothing) As RespuestaTFD
        Return New RespuestaTFD With {.OperacionExitosa = True, .XMLResultado = xml, .PDFResultado = pdf}
    End Function

    Private Function Buscar(usuario As String, uuid As String) As Timbre
        Return timbres.FirstOrDefault(Function(t) t.Usuario = usuario AndAlso String.Equals(t.UUID, uuid, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>The user's stamp under referencia; an empty referencia matches none.</summary>
    Private Function PorReferencia(usuario As String, referencia As String) As Timbre
        If String.IsNullOrEmpty(referencia) Then Return Nothing
        Return timbres.FirstOrDefault(Function(t) t.Usuario = usuario AndAlso t.Referencia = referencia)
    End Function

    Private Shared Function Restantes(paquete As XElement) As Integer
        Return CInt(paquete.@Timbres) - CInt(paquete.@TimbresUsados)
    End Function

    Private Shared Function Vigente(paquete As XElement) As Boolean
        Return Date.Today >= CDate(paquete.Attribute("FechaActivacion")) AndAlso Date.Today <= CDate(paquete.Attribute("FechaVencimiento"))
    End Function

    ''' <summary>The package the next stamp draws from: the first vigente one with timbres left.</summary>
    Private Shared Function EnUso(cuenta As XElement) As XElement
        Return cuenta.Elements("Paquete").FirstOrDefault(Function(p) Vigente(p) AndAlso Restantes(p) > 0)
    End Function

    Private Shared Function EsBase64(texto As String) As Boolean
        Try
            Convert.FromBase64String(texto)
            Return True
        Catch ex As FormatException
            Return False
        End Try
    End Function

    ''' <summary>Adds a TimbreFiscalDigital to the Comprobante cadenaXML; returns why it can't, or Nothing.</summary>
    Private Shared Function Sellar(cadenaXML As String, ByRef timbre As Timbre) As String
        Dim doc As XDocument
        Try
            doc = XDocument.Parse(cadenaXML)
        Catch ex As XmlException
            Return "cadenaXML no es un XML bien formado: " & ex.Message
        End Try
        Dim raiz = doc.Root
        If raiz.Name.LocalName <> "Comprobante" Then Return "La raíz de cadenaXML no es Comprobante"
        Dim ns = raiz.Name.Namespace
        Dim fecha = Date.Now
        fecha = fecha.AddTicks(-(fecha.Ticks Mod TimeSpan.TicksPerSecond))
        Dim uuid = Guid.NewGuid().ToString().ToUpperInvariant()
        ' Besides having no SelloSAT, this complement has no NoCertificadoSAT or RfcProvCertif,
        ' which SAT's TimbreFiscalDigital 1.1 requires, so a stamp from this stub would not
        ' validate against that schema.
        Dim complemento = New XElement(Tfd + "TimbreFiscalDigital", New XAttribute(XNamespace.Xmlns + "tfd", Tfd),
            New XAttribute("Version", "1.1"), New XAttribute("UUID", uuid),
            New XAttribute("FechaTimbrado", fecha.ToString(FormatoFecha)), New XAttribute("SelloCFD", If(raiz.@Sello, "")))
        If raiz.Element(ns + "Complemento") Is Nothing Then raiz.Add(New XElement(ns + "Complemento"))
        raiz.Element(ns + "Complemento").Add(complemento)
        timbre = New Timbre With {.UUID = uuid, .Fecha = fecha, .RfcEmisor = raiz.Element(ns + "Emisor")?.@Rfc,
            .RfcReceptor = raiz.Element(ns + "Receptor")?.@Rfc, .Total = raiz.@Total,
            .Xml = doc.ToString(SaveOptions.DisableFormatting), .Complemento = complemento.ToString(SaveOptions.DisableFormatting)}
        Return Nothing
    End Function

    Public Function TimbrarCFDI(usuario As String, password As String, cadenaXML As String, referencia As String) As RespuestaTFD Implements IWSTFD.TimbrarCFDI
        Dim c = Cuenta(usuario, password)
        If c Is Nothing Then Return Rechazo(Of RespuestaTFD)(Credenciales)
        If PorReferencia(usuario, referencia) IsNot Nothing Then Return Rechazo(Of RespuestaTFD)("La referencia " & referencia & " ya fue usada")
        Dim paquete = EnUso(c)
        If paquete Is Nothing Then Return Rechazo(Of RespuestaTFD)("No quedan timbres en un paquete vigente")
        Dim timbre As Timbre = Nothing
        Dim fallo = Sellar(cadenaXML, timbre)
        If fallo IsNot Nothing Then Return Rechazo(Of RespuestaTFD)(fallo)
        paquete.@TimbresUsados = CStr(CInt(paquete.@TimbresUsados) + 1)
        timbre.Usuario = usuario
        timbre.Referencia = referencia
        timbres.Add(timbre)
        Return Exito(timbre.Xml)
    End Function

    Public Function TimbrarCFDTestSectorPrimario(usuario As String, password As String, cadenaXML As String, referencia As String) As RespuestaTFD Implements IWSTFD.TimbrarCFDTestSectorPrimario
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaTFD)(Credenciales)
        Dim timbre As Timbre = Nothing
        Dim fallo = Sellar(cadenaXML, timbre)
        Return If(fallo Is Nothing, Exito(timbre.Xml), Rechazo(Of RespuestaTFD)(fallo))
    End Function

    ''' <summary>Cancels the user's UUIDs of rFCEmisor and returns the acuse with each UUID's status.</summary>
    Private Function Cancelar(usuario As String, rFCEmisor As String, listaCFDI() As String) As String
        Dim acuse = <Acuse RfcEmisor=<%= rFCEmisor %> Fecha=<%= Date.Now.ToString(FormatoFecha) %>/>
        Dim cancelados As New List(Of Timbre)
        For Each uuid In If(listaCFDI, {})
            Dim t = Buscar(usuario, uuid)
            ' SAT's codes: 201 cancelled now, 202 cancelled before, 203 not of this emisor, 205 unknown.
            Dim estatus = If(t Is Nothing, "205", If(t.RfcEmisor <> rFCEmisor, "203", If(t.AcuseCancelacion IsNot Nothing, "202", "201")))
            If estatus = "201" Then cancelados.Add(t)
            acuse.Add(<Folios><UUID><%= uuid %></UUID><EstatusUUID><%= estatus %></EstatusUUID></Folios>)
        Next
        Dim texto = acuse.ToString(SaveOptions.DisableFormatting)
        cancelados.ForEach(Sub(t) t.AcuseCancelacion = texto)
        Return texto
    End Function

    Public Function CancelarCFDI(usuario As String, password As String, rFCEmisor As String, listaCFDI() As String, clavePrivada_Base64 As String, passwordClavePrivada As String) As RespuestaCancelacion Implements IWSTFD.CancelarCFDI
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaCancelacion)(Credenciales)
        ' This stub only checks that the key decodes from Base64. The key and passwordClavePrivada
        ' are never used, whereas a cancellation sent to SAT must be signed with the emisor's
        ' private key.
        If Not EsBase64(clavePrivada_Base64) Then Return Rechazo(Of RespuestaCancelacion)("clavePrivada_Base64 no es Base64")
        Return New RespuestaCancelacion With {.OperacionExitosa = True, .XMLAcuse = Cancelar(usuario, rFCEmisor, listaCFDI)}
    End Function

    Public Function CancelacionAsincrona(usuario As String, password As String, rFCEmisor As String, listaCFDI() As String, clavePrivada_Base64 As String, passwordClavePrivada As String) As RespuestaCancelacionAsincrona Implements IWSTFD.CancelacionAsincrona
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaCancelacionAsincrona)(Credenciales)
        If Not EsBase64(clavePrivada_Base64) Then Return Rechazo(Of RespuestaCancelacionAsincrona)("clavePrivada_Base64 no es Base64")
        Dim referencia = Guid.NewGuid().ToString()
        cancelaciones(usuario & "|" & referencia) = Cancelar(usuario, rFCEmisor, listaCFDI)
        Return New RespuestaCancelacionAsincrona With {.OperacionExitosa = True, .Referencia = referencia}
    End Function

    Public Function EstatusCancelacionAsincrona(usuario As String, password As String, referencia As String) As RespuestaEstatusCancelacionAsincrona Implements IWSTFD.EstatusCancelacionAsincrona
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaEstatusCancelacionAsincrona)(Credenciales)
        Dim acuse As String = Nothing
        If Not cancelaciones.TryGetValue(usuario & "|" & referencia, acuse) Then Return Rechazo(Of RespuestaEstatusCancelacionAsincrona)("Referencia desconocida: " & referencia)
        Return New RespuestaEstatusCancelacionAsincrona With {.OperacionExitosa = True, .Estatus = "Procesada", .Referencia = referencia, .XMLAcuse = acuse}
    End Function

    Public Function ObtenerPDF(usuario As String, password As String, uUID As String, LogoBase64 As String) As RespuestaTFD Implements IWSTFD.ObtenerPDF
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaTFD)(Credenciales)
        If Not String.IsNullOrEmpty(LogoBase64) AndAlso Not EsBase64(LogoBase64) Then Return Rechazo(Of RespuestaTFD)("LogoBase64 no es Base64")
        Dim t = Buscar(usuario, uUID)
        If t Is Nothing Then Return Rechazo(Of RespuestaTFD)("UUID desconocido: " & uUID)
        Dim lineas = {"CFDI " & t.UUID, "Emisor: " & t.RfcEmisor, "Receptor: " & t.RfcReceptor,
            "Fecha de timbrado: " & t.Fecha.ToString(FormatoFecha), "Total: " & t.Total}
        Return Exito(pdf:=Convert.ToBase64String(Pdf(lineas)))
    End Function

    ''' <summary>A one-page PDF that shows lineas in Helvetica, one under another.</summary>
    Private Shared Function Pdf(lineas As String()) As Byte()
        Dim texto = String.Join(vbLf, lineas.Select(Function(l, i) $"BT /F1 12 Tf 50 {750 - 20 * i} Td ({Regex.Replace(l, "[\\()]", "\$0")}) Tj ET"))
        Dim objetos = {"<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
            $"<< /Length {texto.Length} >>{vbLf}stream{vbLf}{texto}{vbLf}endstream"}
        Dim salida As New StringBuilder("%PDF-1.4" & vbLf)
        Dim posiciones As New List(Of Integer)
        For i = 0 To objetos.Length - 1
            posiciones.Add(salida.Length)
            salida.Append($"{i + 1} 0 obj{vbLf}{objetos(i)}{vbLf}endobj{vbLf}")
        Next
        Dim xref = salida.Length
        salida.Append($"xref{vbLf}0 {objetos.Length + 1}{vbLf}0000000000 65535 f {vbLf}")
        posiciones.ForEach(Sub(p) salida.Append($"{p:D10} 00000 n {vbLf}"))
        salida.Append($"trailer << /Size {objetos.Length + 1} /Root 1 0 R >>{vbLf}startxref{vbLf}{xref}{vbLf}%%EOF")
        Return Encoding.GetEncoding(1252).GetBytes(salida.ToString())
    End Function

    Public Function ObtenerAcuseEnvio(usuario As String, password As String, uUID As String) As RespuestaTFD Implements IWSTFD.ObtenerAcuseEnvio
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaTFD)(Credenciales)
        Dim t = Buscar(usuario, uUID)
        If t Is Nothing Then Return Rechazo(Of RespuestaTFD)("UUID desconocido: " & uUID)
        Dim acuse = <AcuseEnvio UUID=<%= t.UUID %> RfcEmisor=<%= t.RfcEmisor %> FechaTimbrado=<%= t.Fecha.ToString(FormatoFecha) %> Estatus="Recibido"/>
        Return Exito(acuse.ToString())
    End Function

    Public Function ObtenerAcuseCancelacion(usuario As String, password As String, uUID As String) As RespuestaTFD Implements IWSTFD.ObtenerAcuseCancelacion
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaTFD)(Credenciales)
        Dim t = Buscar(usuario, uUID)
        If t Is Nothing Then Return Rechazo(Of RespuestaTFD)("UUID desconocido: " & uUID)
        If t.AcuseCancelacion Is Nothing Then Return Rechazo(Of RespuestaTFD)("El UUID " & uUID & " no está cancelado")
        Return Exito(t.AcuseCancelacion)
    End Function

    Public Function CambiarPassword(usuario As String, passwordActual As String, passwordNuevo As String) As RespuestaTFD Implements IWSTFD.CambiarPassword
        Dim c = Cuenta(usuario, passwordActual)
        If c Is Nothing Then Return Rechazo(Of RespuestaTFD)(Credenciales)
        c.@Password = passwordNuevo
        Return Exito()
    End Function

    Public Function ConsultarComplementoTimbre(usuario As String, password As String, uUID As String) As RespuestaTFD Implements IWSTFD.ConsultarComplementoTimbre
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaTFD)(Credenciales)
        Dim t = Buscar(usuario, uUID)
        Return If(t Is Nothing, Rechazo(Of RespuestaTFD)("UUID desconocido: " & uUID), Exito(t.Complemento))
    End Function

    Public Function ConsultarTimbrePorReferencia(usuario As String, password As String, referencia As String) As RespuestaTFD Implements IWSTFD.ConsultarTimbrePorReferencia
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaTFD)(Credenciales)
        Dim t = PorReferencia(usuario, referencia)
        Return If(t Is Nothing, Rechazo(Of RespuestaTFD)("Referencia desconocida: " & referencia), Exito(t.Xml))
    End Function

    Public Function ConsultarCreditos(usuario As String, password As String) As RespuestaCreditos Implements IWSTFD.ConsultarCreditos
        Dim c = Cuenta(usuario, password)
        If c Is Nothing Then Return Rechazo(Of RespuestaCreditos)(Credenciales)
        Dim actual = EnUso(c)
        Dim paquetes = c.Elements("Paquete").Select(Function(p) New DetallesPaqueteCreditos With {
            .Paquete = p.@Nombre, .Timbres = CInt(p.@Timbres), .TimbresUsados = CInt(p.@TimbresUsados), .TimbresRestantes = Restantes(p),
            .FechaActivacion = CDate(p.Attribute("FechaActivacion")), .FechaVencimiento = CDate(p.Attribute("FechaVencimiento")),
            .Vigente = Vigente(p), .EnUso = p Is actual})
        Return New RespuestaCreditos With {.OperacionExitosa = True, .Paquetes = paquetes.ToArray()}
    End Function

    Public Function ConsultarComprobantes(usuario As String, password As String, fechaInicial As Date, fechaFinal As Date, filaInicial As Integer) As RespuestaReporte Implements IWSTFD.ConsultarComprobantes
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaReporte)(Credenciales)
        Dim periodo = timbres.Where(Function(t) t.Usuario = usuario AndAlso t.Fecha >= fechaInicial AndAlso t.Fecha <= fechaFinal).
            OrderBy(Function(t) t.Fecha).Select(Function(t, i) New RegistroTimbre With {
                .NoFila = i + 1, .UUID = t.UUID, .RFCEmisor = t.RfcEmisor, .RFCReceptor = t.RfcReceptor, .FechaTimbrado = t.Fecha,
                .Estado = If(t.AcuseCancelacion Is Nothing, "Vigente", "Cancelado")}).ToList()
        Return New RespuestaReporte With {.OperacionExitosa = True, .TotalComprobantesPeriodo = periodo.Count,
            .ListaComprobantes = periodo.Where(Function(r) r.NoFila >= filaInicial).Take(FilasPorPagina).ToArray()}
    End Function

    Public Function ObtenerPaquetesClientes(LClientes() As String) As Object() Implements IWSTFD.ObtenerPaquetesClientes
        Return If(LClientes, {}).Select(Function(cliente)
            Dim c = datos.Root.Elements("Cuenta").FirstOrDefault(Function(x) x.@Usuario = cliente)
            If c Is Nothing Then Return CObj("Cliente desconocido: " & cliente)
            Return c.Elements("Paquete").Where(AddressOf Vigente).Sum(Function(p) Restantes(p))
        End Function).ToArray()
    End Function

    Public Function ValidarRFCNomina(usuario As String, password As String, rfc As String) As RespuestaValidacionRFCNomina Implements IWSTFD.ValidarRFCNomina
        If Cuenta(usuario, password) Is Nothing Then Return Rechazo(Of RespuestaValidacionRFCNomina)(Credenciales)
        If Not Regex.IsMatch(If(rfc, ""), "^[A-ZÑ&]{3,4}[0-9]{6}[A-Z0-9]{3}$") Then Return Rechazo(Of RespuestaValidacionRFCNomina)("RFC con forma inválida: " & rfc)
        Dim contribuyente = datos.Root.Elements("Contribuyente").FirstOrDefault(Function(x) x.@RFC = rfc)
        Return New RespuestaValidacionRFCNomina With {.RFC = rfc, .RFCLocalizado = contribuyente IsNot Nothing,
            .Cancelado = contribuyente IsNot Nothing AndAlso CBool(contribuyente.Attribute("Cancelado")),
            .Subcontratacion = contribuyente IsNot Nothing AndAlso CBool(contribuyente.Attribute("Subcontratacion")),
            .UnidadSNCF = contribuyente IsNot Nothing AndAlso CBool(contribuyente.Attribute("UnidadSNCF"))}
    End Function
End Class
