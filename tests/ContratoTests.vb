
''' <summary>
''' Checks that three response types, RespuestaTFD, RespuestaCancelacion and
''' RespuestaCancelacionAsincrona, can be read by DataContractSerializer from XML in the
''' TES.TFD.Negocios data-contract namespace. Leer wraps a body of elements in a root that declares
''' that namespace as its default and reads it as T. Each test then compares every member with the
''' value given in the body. Escaped text such as &amp;lt;x/&amp;gt; must come back as the literal
''' string "&lt;x/&gt;".
''' </summary>
Public Class ContratoTests
    Private Const Ns As String = "http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"

    Private Shared Function Leer(Of T)(raiz As String, cuerpo As String) As T
        Dim xml = $"<{raiz} xmlns=""{Ns}"">{cuerpo}</{raiz}>"
        Using lector = XmlReader.Create(New StringReader(xml))
            Return CType(New DataContractSerializer(GetType(T)).ReadObject(lector), T)
        End Using
    End Function

    <Fact>
    Public Sub LasRespuestasNuevasSeLeenDelContrato()
        Dim tfd = Leer(Of RespuestaTFD)("RespuestaTFD",
            "<MensajeError>m</MensajeError><OperacionExitosa>true</OperacionExitosa><PDFResultado>UERG</PDFResultado><XMLResultado>&lt;x/&gt;</XMLResultado>")
        Assert.Equal("m", tfd.MensajeError)
        Assert.True(tfd.OperacionExitosa)
        Assert.Equal("UERG", tfd.PDFResultado)
        Assert.Equal("<x/>", tfd.XMLResultado)

        Dim cancelacion = Leer(Of RespuestaCancelacion)("RespuestaCancelacion",
            "<MensajeError>e</MensajeError><OperacionExitosa>true</OperacionExitosa><XMLAcuse>&lt;Acuse/&gt;</XMLAcuse>")
        Assert.Equal("e", cancelacion.MensajeError)
        Assert.True(cancelacion.OperacionExitosa)
        Assert.Equal("<Acuse/>", cancelacion.XMLAcuse)

        Dim asincrona = Leer(Of RespuestaCancelacionAsincrona)("RespuestaCancelacionAsincrona",
            "<MensajeError>a</MensajeError><OperacionExitosa>true</OperacionExitosa><Referencia>R1</Referencia>")
        Assert.Equal("a", asincrona.MensajeError)
        Assert.True(asincrona.OperacionExitosa)
        Assert.Equal("R1", asincrona.Referencia)
    End Sub
End Class
