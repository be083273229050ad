' Stand-in for the COM library ADODB (Microsoft ActiveX Data Objects), which has no build off
' Windows. It holds only the members that the programs call and does the work over
' System.Data.Odbc: "Provider=MSDataShape;DSN=x;uid=sa;pwd=y" opens the ODBC data source x.
' Every recordset is read whole into memory (the client cursor the programs ask for), so
' RecordCount is the real count. The SQL Server text the programs send goes through unchanged,
' except what the database here lacks: "SELECT TOP n" becomes "LIMIT n", "SELECT ... INTO
' base.dbo.tabla FROM ..." becomes "CREATE TABLE base.tabla AS SELECT ... FROM ...", and
' "base.dbo.tabla" becomes "base.tabla".

Public Enum CursorLocationEnum
    adUseServer = 2
    adUseClient = 3
End Enum

Public Enum CursorTypeEnum
    adOpenUnspecified = -1
    adOpenForwardOnly = 0
End Enum

Public Enum LockTypeEnum
    adLockUnspecified = -1
    adLockReadOnly = 1
End Enum

Public Enum DataTypeEnum
    adVarChar = 200
    adVarWChar = 202
End Enum

Public Enum ParameterDirectionEnum
    adParamInput = 1
End Enum

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Enum SchemaEnum
    adSchemaTables = 20
End Enum

Public Class Connection
    Public CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
    Friend Odbc As OdbcConnection

    Public Sub Open(ConnectionString As String)
        Dim partes As New List(Of String)
        For Each parte As String In ConnectionString.Split(";"c)
            If Not parte.Trim().StartsWith("Provider=", StringComparison.OrdinalIgnoreCase) Then partes.Add(parte)
        Next
        Odbc = New OdbcConnection(String.Join(";", partes))
        Odbc.Open()
    End Sub

    Public Function Execute(CommandText As String) As Recordset
        Dim rs As New Recordset
        rs.Open(CommandText, Me)
        Return rs
    End Function

    ''' <summary>Only adSchemaTables: one row per base table of the current database, with TABLE_NAME and TABLE_TYPE.</summary>
    Public Function OpenSchema(Schema As SchemaEnum) As Recordset
        ' Mono's ODBC provider has no GetSchema, so the standard INFORMATION_SCHEMA answers.
        Dim comando As New Command With {.ActiveConnection = Me, .CommandText = "select TABLE_NAME, 'TABLE' as TABLE_TYPE from INFORMATION_SCHEMA.TABLES where TABLE_TYPE='BASE TABLE' and TABLE_SCHEMA=? order by TABLE_NAME"}
        comando.Parameters.Append(comando.CreateParameter("base", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 128, Odbc.Database))
        Return comando.Execute()
    End Function

    Public Sub Close()
        Odbc.Close()
    End Sub

    Friend Shared Function Traducir(sql As String) As String
        Dim tope As Match = Regex.Match(sql, "^\s*SELECT\s+TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
        If tope.Success Then sql = "SELECT " & sql.Substring(tope.Length) & " LIMIT " & tope.Groups(1).Value
        Dim destino As Match = Regex.Match(sql, "^\s*SELECT\s+(.*?)\s+INTO\s+(\S+)\s+(FROM\s.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If destino.Success Then sql = "CREATE TABLE " & destino.Groups(2).Value & " AS SELECT " & destino.Groups(1).Value & " " & destino.Groups(3).Value
        Return Regex.Replace(sql, "(\w+|\[[^\]]+\])\.dbo\.", "$1.", RegexOptions.IgnoreCase)
    End Function
End Class

Public Class Recordset
    Friend Tabla As New DataTable
    Private Posicion As Integer
    ''' <summary>Open while it holds rows of a query, as ADO has it: a statement that returns no rows leaves it closed.</summary>
    Public ReadOnly Property State As ObjectStateEnum

    Public Sub Open(Source As Object, Optional ActiveConnection As Object = Nothing, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified)
        If State = ObjectStateEnum.adStateOpen Then Throw New InvalidOperationException("No se permite realizar la operacion si el objeto esta abierto.")
        Dim comando As OdbcCommand
        If TypeOf Source Is Command Then
            comando = DirectCast(Source, Command).Preparar()
        Else
            comando = New OdbcCommand(Connection.Traducir(CStr(Source)), DirectCast(ActiveConnection, Connection).Odbc)
        End If
        Tabla = New DataTable
        Posicion = 0
        Using lector As OdbcDataReader = comando.ExecuteReader()
            For i As Integer = 0 To lector.FieldCount - 1
                Dim nombre As String = lector.GetName(i)
                ' A repeated name (CAB.* beside CLI.x) keeps the first column under that name, as ADO finds it.
                If Tabla.Columns.Contains(nombre) Then nombre = nombre & "#" & i
                Tabla.Columns.Add(nombre, GetType(Object))
            Next
            Dim valores(lector.FieldCount - 1) As Object
            While lector.FieldCount > 0 AndAlso lector.Read()
                lector.GetValues(valores)
                Tabla.Rows.Add(valores)
            End While
        End Using
        _State = If(Tabla.Columns.Count > 0, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
    End Sub

    Public ReadOnly Property RecordCount As Integer
        Get
            Return Tabla.Rows.Count
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return Posicion >= Tabla.Rows.Count
        End Get
    End Property

    Public Sub MoveNext()
        Posicion += 1
    End Sub

    Public ReadOnly Property Fields As Fields
        Get
            Return New Fields(Me)
        End Get
    End Property

    Friend Function Valor(columna As Integer) As Object
        If EOF Then Throw New InvalidOperationException("BOF o EOF es True, o el registro actual se elimino.")
        Return Tabla.Rows(Posicion)(columna)
    End Function

    Public Sub Close()
        If State = ObjectStateEnum.adStateClosed Then Throw New InvalidOperationException("No se permite realizar la operacion si el objeto esta cerrado.")
        Tabla = New DataTable
        _State = ObjectStateEnum.adStateClosed
    End Sub
End Class

Public Class Fields
    Private ReadOnly Registros As Recordset

    Friend Sub New(registros As Recordset)
        Me.Registros = registros
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Registros.Tabla.Columns.Count
        End Get
    End Property

    ''' <summary>By name (any case) or by position from 0.</summary>
    Default Public ReadOnly Property Item(Index As Object) As Field
        Get
            Dim posicion As Integer
            If TypeOf Index Is String Then
                posicion = Registros.Tabla.Columns.IndexOf(CStr(Index))
                If posicion < 0 Then Throw New IndexOutOfRangeException("No se encontro el campo " & CStr(Index) & " en la coleccion.")
            Else
                posicion = CInt(Index)
            End If
            Return New Field(Registros, posicion)
        End Get
    End Property
End Class

Public Class Field
    Private ReadOnly Registros As Recordset
    Private ReadOnly Posicion As Integer

    Friend Sub New(registros As Recordset, posicion As Integer)
        Me.Registros = registros
        Me.Posicion = posicion
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return Registros.Tabla.Columns(Posicion).ColumnName
        End Get
    End Property

    Public ReadOnly Property Value As Object
        Get
            Return Registros.Valor(Posicion)
        End Get
    End Property
End Class

Public Class Command
    Public ActiveConnection As Connection
    Public CommandText As String
    Public ReadOnly Parameters As New Parameters

    Public Function CreateParameter(Name As String, Type As DataTypeEnum, Direction As ParameterDirectionEnum, Size As Integer, Value As Object) As Parameter
        Return New Parameter With {.Name = Name, .Type = Type, .Size = Size, .Value = Value}
    End Function

    Public Function Execute() As Recordset
        Dim rs As New Recordset
        rs.Open(Me)
        Return rs
    End Function

    Friend Function Preparar() As OdbcCommand
        Dim comando As New OdbcCommand(Connection.Traducir(CommandText), ActiveConnection.Odbc)
        For Each p As Parameter In Parameters.Lista
            Dim tipo As OdbcType = If(p.Type = DataTypeEnum.adVarWChar, OdbcType.NVarChar, OdbcType.VarChar)
            comando.Parameters.Add(p.Name, tipo, p.Size).Value = If(p.Value, DBNull.Value)
        Next
        Return comando
    End Function
End Class

Public Class Parameters
    Friend ReadOnly Lista As New List(Of Parameter)

    Public Sub Append(Item As Parameter)
        Lista.Add(Item)
    End Sub
End Class

Public Class Parameter
    Public Name As String
    Public Type As DataTypeEnum
    Public Size As Integer
    Public Value As Object
End Class
