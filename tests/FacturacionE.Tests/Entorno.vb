Imports System.Data.Odbc
Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts from the sample database and the sample company's settings, in the current
''' directory "/" that the installed programs run from, and gets its settings back afterwards.
''' </summary>
Public Class Entorno
    Implements IDisposable

    Public Const EMPRESA As String = "EJEMPLO"
    Public Shared ReadOnly Raiz As String = "/C:/ZalvoTix-E"
    Private Const Ajustes As String = "Software\VB and VBA Program Settings\Facturacion-E"
    Private ReadOnly Respaldo As New Dictionary(Of String, Dictionary(Of String, Object))

    Public Sub New()
        Environment.CurrentDirectory = "/"
        Using raiz As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Ajustes)
            For Each seccion As String In raiz.GetSubKeyNames()
                Using clave As Microsoft.Win32.RegistryKey = raiz.OpenSubKey(seccion)
                    Respaldo(seccion) = clave.GetValueNames().ToDictionary(Function(n) n, Function(n) clave.GetValue(n))
                End Using
            Next
        End Using
        Dim db As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../001_FacturacionE/db"))
        For Each archivo As String In {"schema.sql", "datos_ejemplo.sql"}
            For Each sentencia As String In File.ReadAllText(Path.Combine(db, archivo)).Split({";" & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If sentencia.Trim() <> "" Then Ejecutar(sentencia)
            Next
        Next
    End Sub

    ''' <summary>Puts the settings back through the registry, as the programs keep it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Using raiz As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Ajustes, True)
            For Each seccion As String In raiz.GetSubKeyNames()
                If Not Respaldo.ContainsKey(seccion) Then raiz.DeleteSubKeyTree(seccion)
            Next
            For Each seccion As KeyValuePair(Of String, Dictionary(Of String, Object)) In Respaldo
                Using clave As Microsoft.Win32.RegistryKey = raiz.CreateSubKey(seccion.Key)
                    For Each nombre As String In clave.GetValueNames()
                        If Not seccion.Value.ContainsKey(nombre) Then clave.DeleteValue(nombre)
                    Next
                    For Each valor As KeyValuePair(Of String, Object) In seccion.Value
                        clave.SetValue(valor.Key, valor.Value)
                    Next
                End Using
            Next
        End Using
    End Sub

    Public Shared Function Conexion() As OdbcConnection
        Dim c As New OdbcConnection("DSN=" & GetSetting("Facturacion-E", EMPRESA, "Nombre_odbc") & ";UID=sa;PWD=" & GetSetting("Facturacion-E", EMPRESA, "Clave_odbc"))
        c.Open()
        Return c
    End Function

    Public Shared Function Ejecutar(sql As String) As Object
        Using c As OdbcConnection = Conexion(), comando As New OdbcCommand(sql, c)
            Return comando.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The value of one column of documentos_electronicos for an access key.</summary>
    Public Shared Function Estado(columna As String, clave As String) As String
        Return CStr(Ejecutar("select " & columna & " from documentos_electronicos where Clave_acceso='" & clave & "'"))
    End Function

    ''' <summary>Runs the Click handler of a control as a click on it does.</summary>
    Public Shared Sub Clic(formulario As Form, control As String)
        Invocar(formulario, control & "_Click", EventArgs.Empty)
    End Sub

    ''' <summary>Runs an event handler of the form, as the event does.</summary>
    Public Shared Sub Invocar(formulario As Form, manejador As String, argumentos As EventArgs)
        formulario.GetType().GetMethod(manejador, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(formulario, {formulario, argumentos})
    End Sub

    ''' <summary>Sets the arguments that Command() reads, as the mono runtime keeps them for the process.</summary>
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, <MarshalAs(UnmanagedType.LPArray, ArraySubType:=UnmanagedType.LPStr)> argv As String()) As Integer
    End Function

    ''' <summary>Runs a form's Load as the program started with these arguments runs it.</summary>
    Public Shared Sub Cargar(formulario As Form, manejador As String, ParamArray linea As String())
        Dim argumentos As String() = Environment.GetCommandLineArgs()
        mono_runtime_set_main_args(linea.Length + 1, {argumentos(0)}.Concat(linea).ToArray())
        Try
            Invocar(formulario, manejador, EventArgs.Empty)
        Finally
            mono_runtime_set_main_args(argumentos.Length, argumentos)
        End Try
    End Sub

    ''' <summary>
    ''' The main window as configuration mode leaves it: Load, started without arguments, lists the
    ''' companies of the settings (a Dialogos answers its start message); then the sample company is
    ''' chosen and Modificar clicked.
    ''' </summary>
    Public Shared Function Principal() As frm_facturacion_electronica
        Dim f As New frm_facturacion_electronica
        Cargar(f, "frm_facturacion_electronica_Load")
        f.lst_empresas.SelectedItem = EMPRESA
        Clic(f, "btn_modificar_empresa")
        Return f
    End Function
End Class

''' <summary>
''' Answers the message and input boxes the program shows while a test runs: each message is
''' recorded and answered with Respuesta; each input box gets the next text of Entradas.
''' </summary>
Public Class Dialogos
    Implements IDisposable

    Private WithEvents Reloj As New Timer With {.Interval = 100}
    Public ReadOnly Mensajes As New List(Of String)
    Public ReadOnly Entradas As New Queue(Of String)
    Public Respuesta As DialogResult = DialogResult.OK
    ''' <summary>The file or folder dialog being answered: a file dialog gets Archivo typed in, a folder dialog keeps its SelectedPath.</summary>
    Public Dialogo As CommonDialog
    Public Archivo As String = ""

    Public Sub New()
        Reloj.Start()
    End Sub

    Private Sub Reloj_Tick(sender As Object, e As EventArgs) Handles Reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Mensajes.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                f.DialogResult = Respuesta
            ElseIf f.GetType().Name = "DialogForm" AndAlso TypeOf Dialogo Is FileDialog Then
                CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Dialogo), ComboBox).Text = Archivo
                GetType(FileDialog).GetMethod("OnClickOpenSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Dialogo, {Nothing, EventArgs.Empty})
            ElseIf f.GetType().Name = "DialogForm" Then
                f.DialogResult = DialogResult.OK
            ElseIf f.Controls.OfType(Of TextBox).Count = 1 AndAlso f.Controls.OfType(Of Button).Any(Function(b) b.Text = "Cancel") Then
                f.Controls.OfType(Of TextBox).First().Text = If(Entradas.Count > 0, Entradas.Dequeue(), "")
                f.DialogResult = DialogResult.OK
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Reloj.Dispose()
    End Sub
End Class
