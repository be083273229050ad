''' <summary>
''' Holds the connection string that the form builds from its command-line arguments and later opens
''' to update records.
''' </summary>
Module Variables
    Public Cadena_Conexion_SQL As String
End Module
