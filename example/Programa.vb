' Stamps the CFDI of a file through the endpoint of App.config, then shows the timbres left.
' Usage: Ejemplo.exe archivo.xml usuario password
Module Programa
    Sub Main(args As String())
        Using cliente As New WSTFDClient()
            Dim respuesta = cliente.TimbrarCFDI(args(1), args(2), File.ReadAllText(args(0)), "")
            Console.WriteLine("OperacionExitosa: " & respuesta.OperacionExitosa)
            Console.WriteLine("MensajeError: " & respuesta.MensajeError)
            If respuesta.OperacionExitosa Then
                Dim tfd As XNamespace = "http://www.sat.gob.mx/TimbreFiscalDigital"
                Console.WriteLine("UUID: " & XDocument.Parse(respuesta.XMLResultado).Descendants(tfd + "TimbreFiscalDigital").First().@UUID)
            End If
            Dim creditos = cliente.ConsultarCreditos(args(1), args(2))
            For Each paquete In If(creditos.Paquetes, {})
                Console.WriteLine($"Paquete {paquete.Paquete}: {paquete.TimbresRestantes} timbres restantes")
            Next
        End Using
    End Sub
End Module
