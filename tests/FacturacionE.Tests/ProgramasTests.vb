''' <summary>The installed programs started as the README start command does.</summary>
Public Class ProgramasTests

    ''' <summary>Starts an installed program from "/", as the README start command does.</summary>
    Public Shared Function Iniciar(programa As String, Optional argumentos As String = "") As Process
        Dim inicio As New ProcessStartInfo("mono", """" & Entorno.Raiz & "/" & programa & """ " & argumentos) With {
            .UseShellExecute = False, .WorkingDirectory = "/", .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Dim p As Process = Process.Start(inicio)
        ' Closing standard input at once means a program that reads the console gets end of input
        ' instead of waiting for the test.
        p.StandardInput.Close()
        ' Both streams are read asynchronously with no handler attached, so their output is thrown
        ' away but the pipes keep draining and the child cannot stall on a full buffer.
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        Return p
    End Function

    ''' <summary>Waits for a window with this title; True when it appeared.</summary>
    Public Shared Function EsperarVentana(titulo As String, segundos As Integer) As Boolean
        ' Polls twice a second, so segundos = 30 gives up to 60 searches, about 30 seconds plus
        ' the time each xdotool call takes.
        For i As Integer = 1 To segundos * 2
            ' xdotool matches --name as a pattern, which is why callers can pass an anchored title
            ' such as "documento: NC$".
            Dim busca As Process = Process.Start(New ProcessStartInfo("xdotool", "search --name """ & titulo & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim salida As String = busca.StandardOutput.ReadToEnd()
            busca.WaitForExit()
            ' Any window id printed means at least one matching window exists.
            If salida.Trim() <> "" Then Return True
            Threading.Thread.Sleep(500)
        Next
        Return False
    End Function

    <Fact>
    Public Sub Registra_error_nube_termina_solo_a_los_diez_segundos()
        Using p As Process = Iniciar("Registra_Error_Nube.exe")
            ' The program must still be running at 6 seconds and must have exited within the next
            ' 20, about 26 seconds in total.
            Assert.False(p.WaitForExit(6000))
            Assert.True(p.WaitForExit(20000))
        End Using
    End Sub

    <Fact>
    Public Sub Firmarnuevo_sin_argumentos_muestra_su_ayuda()
        Using p As Process = Iniciar("firmarnuevo.exe")
            Assert.True(EsperarVentana("Sistema de Firma xml", 30))
            p.Kill()
        End Using
    End Sub
End Class
