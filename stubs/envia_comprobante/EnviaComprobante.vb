' Stand-in for envia_comprobante.exe (also installed as envia_comprobante_manualmente.exe), the maker's
' program that sends a signed document to the SRI web services, which cannot be had here.
' Arguments: <Ambiente> <Clave> <connection string> <signed folder> E|A.
' It checks <signed folder>\<Clave>.xml as the SRI would (the signature, the access key and its check
' digit, the ambiente digit against the argument) and writes the answer in documentos_electronicos:
' E (reception): Respuesta_SRI RECIBIDA, or DEVUELTA with the reason in detalle_autorizacion;
' A (authorization): AUTORIZADO with Xml_autorizado='SI' and Fecha_autorizacion, or NO AUTORIZADO with the reason.
Imports System.Security.Cryptography.Xml
Imports System.Xml

Module EnviaComprobante
    Function Main(argumentos As String()) As Integer
        Dim ambiente As String = argumentos(0), clave As String = argumentos(1)
        Dim motivo As String = revisar(argumentos(3) & "\" & clave & ".xml", clave, ambiente)
        Dim cn As New ADODB.Connection
        cn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cn.Open(argumentos(2))
        Dim comando As New ADODB.Command
        comando.ActiveConnection = cn
        If argumentos(4) = "E" Then
            comando.CommandText = "update documentos_electronicos set Respuesta_SRI=?, detalle_autorizacion=? where Clave_acceso=?"
            parametro(comando, If(motivo = "", "RECIBIDA", "DEVUELTA"))
        ElseIf motivo = "" Then
            comando.CommandText = "update documentos_electronicos set Respuesta_SRI='AUTORIZADO', Xml_autorizado='SI', Fecha_autorizacion=?, detalle_autorizacion=? where Clave_acceso=?"
            parametro(comando, Now.ToString("dd/MM/yyyy HH:mm:ss"))
        Else
            comando.CommandText = "update documentos_electronicos set Respuesta_SRI='NO AUTORIZADO', detalle_autorizacion=? where Clave_acceso=?"
        End If
        parametro(comando, motivo)
        parametro(comando, clave)
        comando.Execute()
        cn.Close()
        Return 0
    End Function

    Private Sub parametro(comando As ADODB.Command, valor As String)
        comando.Parameters.Append(comando.CreateParameter("valor", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 400, valor))
    End Sub

    ''' <summary>The reason the SRI would refuse the document, "" when it takes it.</summary>
    Function revisar(archivo As String, clave As String, ambiente As String) As String
        Dim documento As New XmlDocument With {.PreserveWhitespace = True}
        Try
            documento.Load(archivo)
        Catch ex As Exception
            Return "ARCHIVO NO EXISTE O NO ES XML: " & archivo
        End Try
        Dim firmas As XmlNodeList = documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)
        If firmas.Count = 0 Then Return "FIRMA INVALIDA: el comprobante no esta firmado"
        Dim firma As New SignedXml(documento)
        firma.LoadXml(CType(firmas(0), XmlElement))
        If Not firma.CheckSignature() Then Return "FIRMA INVALIDA: el comprobante fue modificado despues de firmarlo"
        Dim clave_xml As XmlNode = documento.SelectSingleNode("/*/infoTributaria/claveAcceso")
        If clave_xml Is Nothing OrElse clave_xml.InnerText <> clave Then Return "CLAVE DE ACCESO DEL COMPROBANTE NO CORRESPONDE: " & clave
        If Len(clave) <> 49 OrElse Not IsNumeric(clave) Then Return "ERROR EN LA ESTRUCTURA DE LA CLAVE DE ACCESO: debe tener 49 digitos"
        If digito_verificador(Left(clave, 48)) <> Mid(clave, 49, 1) Then Return "ERROR EN LA ESTRUCTURA DE LA CLAVE DE ACCESO: digito verificador incorrecto, debe ser " & digito_verificador(Left(clave, 48))
        If Mid(clave, 24, 1) <> If(ambiente = "Pruebas", "1", "2") Then Return "AMBIENTE DE LA CLAVE DE ACCESO NO CORRESPONDE AL AMBIENTE " & ambiente
        Return ""
    End Function

    ''' <summary>Module 11 with weights 2 to 7 from the right; 11 gives 0 and 10 gives 1.</summary>
    Function digito_verificador(digitos As String) As String
        Dim suma As Integer = 0, peso As Integer = 2
        For i As Integer = Len(digitos) To 1 Step -1
            suma += CInt(Mid(digitos, i, 1)) * peso
            peso = If(peso = 7, 2, peso + 1)
        Next
        Dim digito As Integer = 11 - suma Mod 11
        Return CStr(If(digito = 11, 0, If(digito = 10, 1, digito)))
    End Function
End Module
