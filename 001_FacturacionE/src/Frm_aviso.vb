''' <summary>
''' Declares a public class whose body holds no members or code.
''' </summary>
Public Class Frm_aviso
End Class
