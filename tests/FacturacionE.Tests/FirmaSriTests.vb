Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>The signer started by firmarnuevo.exe, and the answers of the SRI stand-in (envia_comprobante.exe).</summary>
Public Class FirmaSriTests
    Implements IDisposable

    Private ReadOnly Base As New Entorno
    Private ReadOnly Dialogos As New Dialogos
    Const Clave As String = "0112202604179001122300110010010000000011234567817"
    Private Shared ReadOnly Firmados As String = Entorno.Raiz & "/Docs/" & Entorno.EMPRESA & "/firmados/"

    Public Sub New()
        Using f As frm_facturacion_electronica = Entorno.Principal()
            Global.Facturacion_E.My.MyProject.Forms.FrmGeneraXML.generarxmlncredito("001-001-000000001", "NO")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dialogos.Dispose()
        Base.Dispose()
    End Sub

    ''' <summary>Signs ORI-clave.xml as step 3 does and returns the signed document.</summary>
    Public Shared Function Firmar(clave As String) As XmlDocument
        File.Delete(Entorno.Raiz & "/FIR-" & clave & ".xml")
        Using p As Process = ProgramasTests.Iniciar("firmarnuevo.exe", Entorno.EMPRESA & "D " & clave)
            p.WaitForExit(30000)
        End Using
        For i As Integer = 1 To 60
            If File.Exists(Entorno.Raiz & "/FIR-" & clave & ".xml") Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Dim firmado As New XmlDocument With {.PreserveWhitespace = True}
        firmado.Load(Entorno.Raiz & "/FIR-" & clave & ".xml")
        Return firmado
    End Function

    ''' <summary>Sends the signed copy to the SRI stand-in as steps 4 (E) and 5 (A) do.</summary>
    Private Shared Sub Enviar(clave As String, paso As String, Optional ambiente As String = "Pruebas")
        Using p As Process = ProgramasTests.Iniciar("envia_comprobante.exe", ambiente & " " & clave & " " & Cadena_Conexion_SQL & " 'C:\ZalvoTix-E\Docs\" & Entorno.EMPRESA & "\firmados' " & paso)
            Assert.True(p.WaitForExit(30000))
        End Using
    End Sub

    <Fact>
    Public Sub Firmador_agrega_una_firma_valida_sobre_el_comprobante()
        Dim firmado As XmlDocument = Firmar(Clave)
        Dim firma As New SignedXml(firmado)
        firma.LoadXml(CType(firmado.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
        Assert.True(firma.CheckSignature())
        Assert.Equal("#comprobante", CType(firma.SignedInfo.References(0), Reference).Uri)
        Assert.Equal("notaCredito", firmado.DocumentElement.Name)
    End Sub

    <Fact>
    Public Sub Recepcion_y_autorizacion_de_un_comprobante_correcto()
        Firmar(Clave).Save(Firmados & Clave & ".xml")
        Enviar(Clave, "E")
        Assert.Equal("RECIBIDA", Entorno.Estado("Respuesta_SRI", Clave))
        Enviar(Clave, "A")
        Assert.Equal("AUTORIZADO", Entorno.Estado("Respuesta_SRI", Clave))
        Assert.Equal("SI", Entorno.Estado("Xml_autorizado", Clave))
        Assert.StartsWith(Now.ToString("dd/MM/yyyy"), Entorno.Estado("Fecha_autorizacion", Clave))
    End Sub

    <Fact>
    Public Sub Digito_verificador_errado_es_devuelto_con_su_motivo()
        Const errada As String = "0112202604179001122300110010010000000011234567819"
        Entorno.Ejecutar("update documentos_electronicos set Clave_acceso='" & errada & "' where Clave_acceso='" & Clave & "'")
        Using f As frm_facturacion_electronica = Entorno.Principal()
            Global.Facturacion_E.My.MyProject.Forms.FrmGeneraXML.generarxmlncredito("001-001-000000001", "NO")
        End Using
        Firmar(errada).Save(Firmados & errada & ".xml")
        Enviar(errada, "E")
        Assert.Equal("DEVUELTA", Entorno.Estado("Respuesta_SRI", errada))
        Assert.Contains("digito verificador incorrecto, debe ser 7", Entorno.Estado("detalle_autorizacion", errada))
    End Sub

    <Fact>
    Public Sub Ambiente_distinto_al_de_la_clave_es_devuelto()
        Firmar(Clave).Save(Firmados & Clave & ".xml")
        Enviar(Clave, "E", "Produccion")
        Assert.Equal("DEVUELTA", Entorno.Estado("Respuesta_SRI", Clave))
        Assert.Contains("AMBIENTE", Entorno.Estado("detalle_autorizacion", Clave))
    End Sub

    <Fact>
    Public Sub Comprobante_cambiado_despues_de_firmar_no_se_autoriza()
        Dim firmado As XmlDocument = Firmar(Clave)
        firmado.GetElementsByTagName("valorModificacion")(0).InnerText = "1.00"
        firmado.Save(Firmados & Clave & ".xml")
        Enviar(Clave, "A")
        Assert.Equal("NO AUTORIZADO", Entorno.Estado("Respuesta_SRI", Clave))
        Assert.Equal("NO", Entorno.Estado("Xml_autorizado", Clave))
        Assert.StartsWith("FIRMA INVALIDA", Entorno.Estado("detalle_autorizacion", Clave))
    End Sub
End Class
