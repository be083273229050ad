''' <summary>
''' Launches the jar file that shares this executable's name and folder, then ends the program. On
''' load, any command-line text is passed to the jar and the form is never used; with no such text
''' the form stays open, and its sign button starts the jar without arguments. Failed starts show an
''' error box first.
''' </summary>
Public Class firmarnuevo

    Private Sub cmd_firmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_firmar.Click

        InitializeComponent()

        Me.Hide()

        Try

            Dim file_jar As String
            file_jar = System.Windows.Forms.Application.ExecutablePath
            ' Drops the last four characters (".exe") and adds ".jar", so
            ' C:\ZalvoTix-E\firmarnuevo.exe starts C:\ZalvoTix-E\firmarnuevo.jar.
            file_jar = file_jar.Substring(0, file_jar.Length - 4) + ".jar"

            Dim Process1 As Process = New Process()
            ' The jar opens through whatever program the system associates with .jar files, not
            ' directly.
            Process1.StartInfo.FileName = file_jar
            Process1.StartInfo.Arguments = ""   ' parametro para colocarle al jar
            Process1.Start()

        Catch ex As Exception

            MsgBox("error: El archivo no existe", MsgBoxStyle.Critical, "Error")
        End Try

        End
    End Sub


    Private Sub firmarnuevo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim sLinea As String

        ' Command() gives only the text after the program name, so an empty result means no
        ' arguments.
        sLinea = Command()

        If sLinea <> "" Then


            InitializeComponent()

            Me.Hide()

            Try

                Dim file_jar As String
                file_jar = System.Windows.Forms.Application.ExecutablePath
                file_jar = file_jar.Substring(0, file_jar.Length - 4) + ".jar"

                Dim Process1 As Process = New Process()
                Process1.StartInfo.FileName = file_jar
                ' The caller's command line is passed on unchanged, quoting included.
                Process1.StartInfo.Arguments = sLinea   ' parametro para colocarle al jar
                Process1.Start()

            Catch ex As Exception

                ' Every exception is reported as a missing file, whatever its actual cause.
                MsgBox("error: El archivo no existe", MsgBoxStyle.Critical, "Error")
            End Try

            End
        End If


    End Sub



    Private Sub btn_cerrar_Click(sender As System.Object, e As System.EventArgs) Handles btn_cerrar.Click
        ' Closing here ends the program without starting the jar.
        Me.Close()
    End Sub
End Class
