' Stand-in for the real WSTFD stamping service, which can't be had here: it hosts ServicioWSTFD
' at the address of its App.config until Enter is pressed.
Module Programa
    Sub Main()
        Dim direccion = Configuration.ConfigurationManager.AppSettings("Direccion")
        Dim host = ServicioWSTFD.Hospedar(direccion, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "datos.xml"))
        Console.WriteLine("Stand-in WSTFD service listening at " & direccion & ". Press Enter to stop.")
        Console.ReadLine()
        host.Close()
    End Sub
End Module
