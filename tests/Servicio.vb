''' <summary>
''' Hosts the stand-in service in-process at the address of the test project's App.config, once
''' for all tests of the "Servicio" collection, which run one after another over its state.
''' </summary>
Public Class Servicio
    Implements IDisposable

    ''' <summary>
    ''' These values must match the demo account and a listed Contribuyente in the datos.xml copied
    ''' to the output directory. RfcEmisor is also the Emisor that Cfdi writes.
    ''' </summary>
    Public Const Usuario As String = "demo"
    Public Const Password As String = "demo123"
    Public Const RfcEmisor As String = "AAA010101AAA"
    Public Shared ReadOnly Tfd As XNamespace = "http://www.sat.gob.mx/TimbreFiscalDigital"

    Public ReadOnly Direccion As EndpointAddress
    Private ReadOnly host As ServiceHost

    Public Sub New()
        ' The address comes from App.config through the default client constructor, so the host
        ' listens where the configuration-based clients of J01 connect.
        Direccion = New WSTFDClient().Endpoint.Address
        host = ServicioWSTFD.Hospedar(Direccion.Uri.ToString(), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "datos.xml"))
    End Sub

    Public Function Cliente() As WSTFDClient
        ' Each call builds a new client with a plain BasicHttpBinding, the same binding that
        ' Hospedar gives the endpoint.
        Return New WSTFDClient(New BasicHttpBinding(), Direccion)
    End Function

    ''' <summary>
    ''' The sello becomes SelloCFD of the stamp. Total 1500.00 and Receptor XAXX010101000 are the
    ''' values J08 looks for in the PDF.
    ''' </summary>
    Public Shared Function Cfdi(Optional sello As String = "c2VsbG8=") As String
        Return $"<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Total=""1500.00"" Sello=""{sello}"">" &
            $"<cfdi:Emisor Rfc=""{RfcEmisor}""/><cfdi:Receptor Rfc=""XAXX010101000""/></cfdi:Comprobante>"
    End Function

    Public Shared Function UUID(xml As String) As String
        ' DescendantsAndSelf finds the timbre whether xml is a whole Comprobante or the bare
        ' complement. Single throws unless there is exactly one.
        Return XElement.Parse(xml).DescendantsAndSelf(Tfd + "TimbreFiscalDigital").Single().@UUID
    End Function

    ''' <summary>Stamps a CFDI for the demo account and returns its UUID.</summary>
    Public Function Timbrar(Optional referencia As String = "") As String
        Dim respuesta = Cliente().TimbrarCFDI(Usuario, Password, Cfdi(), referencia)
        Assert.True(respuesta.OperacionExitosa, respuesta.MensajeError)
        Return UUID(respuesta.XMLResultado)
    End Function

    Public Function Cancelar(ParamArray uuids() As String) As String
        Return Cliente().CancelarCFDI(Usuario, Password, RfcEmisor, uuids, "Y2xhdmU=", "clave").XMLAcuse
    End Function

    Public Shared Function Estatus(acuse As String, uuid As String) As String
        Return XElement.Parse(acuse).Elements("Folios").Single(Function(f) f.<UUID>.Value = uuid).<EstatusUUID>.Value
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Close()
    End Sub
End Class

<CollectionDefinition("Servicio")>
Public Class ColeccionServicio
    Implements ICollectionFixture(Of Servicio)
End Class
