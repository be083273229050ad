' Stand-in for actualiza_registro.exe, the maker's helper that makes Facturacion-E start with Windows:
' actualiza_registro.exe <EMPRESA> writes the Run value Facturacion-E of HKLM\SOFTWARE\Microsoft\Windows\
' CurrentVersion\Run as "C:\ZalvoTix-E\FE\Facturacion-E.exe" <EMPRESA> (Mono keeps the registry in files).
Imports Microsoft.Win32

Module ActualizaRegistro
    Function Main(argumentos As String()) As Integer
        Using inicio As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            inicio.SetValue("Facturacion-E", """C:\ZalvoTix-E\FE\Facturacion-E.exe"" " & String.Join(" ", argumentos))
        End Using
        Return 0
    End Function
End Module
