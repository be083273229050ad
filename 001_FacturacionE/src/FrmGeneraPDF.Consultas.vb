' Reads tip and seller data for one invoice from EGRESOCAB using ADODB. Each function opens its
' own client-side connection with Cadena_Conexion_SQL, runs one read-only, forward-only query
' filtered on refegreso, reads only the first row and closes. Any exception returns a default (0
' or an empty string) to the caller instead of propagating.
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Partial Public Class FrmGeneraPDF
    Inherits System.Windows.Forms.Form


    Public Function buscar_valores_propina(tipo As String, numero_factura As String) As Double
        Try
            Dim Conexion_Base As New ADODB.Connection
            Conexion_Base.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Conexion_Base.Open(Cadena_Conexion_SQL)

            Dim cmdtabla_Valores As ADODB.Recordset = New ADODB.Recordset
            ' Only the exact text "porcentaje" reads the percentage column; any other tipo,
            ' including Nothing, reads propina_valor.
            If tipo = "porcentaje" Then
                ' Single quotes are doubled so the invoice number stays inside the SQL literal,
                ' e.g. A'1 becomes 'A''1'.
                cmdtabla_Valores.Open("SELECT propina_porcentaje FROM EGRESOCAB where refegreso='" & Replace(numero_factura, "'", "''") & "'", Conexion_Base, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                If cmdtabla_Valores.EOF = False Then
                    ' A NULL column makes CDbl throw, so the Catch returns 0.
                    buscar_valores_propina = CDbl(cmdtabla_Valores.Fields("propina_porcentaje").Value)
                Else
                    buscar_valores_propina = 0
                End If
            Else
                cmdtabla_Valores.Open("SELECT propina_valor FROM EGRESOCAB where refegreso='" & Replace(numero_factura, "'", "''") & "'", Conexion_Base, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                If cmdtabla_Valores.EOF = False Then
                    buscar_valores_propina = CDbl(cmdtabla_Valores.Fields("propina_valor").Value)
                Else
                    buscar_valores_propina = 0
                End If
            End If

            cmdtabla_Valores.Close()
            Conexion_Base.Close()
        Catch Err As Exception
            buscar_valores_propina = 0
        End Try
    End Function
    ''' <summary>
    ''' No return type is declared, so the result is an Object that holds a String.
    ''' </summary>
    Public Function buscar_vendedor(numero_factura As String)
        Try
            Dim Conexion_Base As New ADODB.Connection
            Conexion_Base.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Conexion_Base.Open(Cadena_Conexion_SQL)

            Dim cmdtabla_Valores As ADODB.Recordset = New ADODB.Recordset

            cmdtabla_Valores.Open("SELECT VENDEDORES.CODIGO, VENDEDORES.NOMBRE, VENDEDORES.TELEFONO FROM EGRESOCAB INNER JOIN VENDEDORES ON EGRESOCAB.VENDEDOR = VENDEDORES.CODIGO where refegreso='" & Replace(numero_factura, "'", "''") & "'", Conexion_Base, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            If cmdtabla_Valores.EOF = False Then
                ' Builds one label line, e.g. "VENDEDOR: Cod: 5 Nombre: ANA Teléfono:0991"; there
                ' is no space after "Teléfono:".
                buscar_vendedor = "VENDEDOR: Cod: " & cmdtabla_Valores.Fields("CODIGO").Value & " Nombre: " & cmdtabla_Valores.Fields("NOMBRE").Value & " Teléfono:" & cmdtabla_Valores.Fields("TELEFONO").Value
            Else
                ' The inner join also gives no row when the invoice's VENDEDOR code has no match
                ' in VENDEDORES.
                buscar_vendedor = ""
            End If
            cmdtabla_Valores.Close()
            Conexion_Base.Close()
        Catch Err As Exception
            buscar_vendedor = ""
        End Try
    End Function

End Class
