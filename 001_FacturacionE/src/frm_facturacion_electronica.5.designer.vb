Partial Class frm_facturacion_electronica
    Inherits System.Windows.Forms.Form

End Class
