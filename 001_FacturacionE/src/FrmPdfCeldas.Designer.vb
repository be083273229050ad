<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPdfCeldas
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_generar = New System.Windows.Forms.Button()
        Me.btn_generar1 = New System.Windows.Forms.Button()
        Me.btn_generar2 = New System.Windows.Forms.Button()
        Me.btn_tabla = New System.Windows.Forms.Button()
        Me.anchos_columnas = New System.Windows.Forms.Button()
        Me.btn_varias_paginas = New System.Windows.Forms.Button()
        Me.btn_inicio_tabla = New System.Windows.Forms.Button()
        Me.btn_tabla_sin_bordes = New System.Windows.Forms.Button()
        Me.btn_tabla_fuentes = New System.Windows.Forms.Button()
        Me.btn_tabla_borde = New System.Windows.Forms.Button()
        Me.btn_alto_celda = New System.Windows.Forms.Button()
        Me.btn_alto_tabla = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_generar
        '
        Me.btn_generar.Location = New System.Drawing.Point(26, 30)
        Me.btn_generar.Name = "btn_generar"
        Me.btn_generar.Size = New System.Drawing.Size(212, 23)
        Me.btn_generar.TabIndex = 0
        Me.btn_generar.Text = "Generar sin posicion"
        Me.btn_generar.UseVisualStyleBackColor = True
        '
        'btn_generar1
        '
        Me.btn_generar1.Location = New System.Drawing.Point(26, 59)
        Me.btn_generar1.Name = "btn_generar1"
        Me.btn_generar1.Size = New System.Drawing.Size(212, 23)
        Me.btn_generar1.TabIndex = 1
        Me.btn_generar1.Text = "Generar con posicion absoluta"
        Me.btn_generar1.UseVisualStyleBackColor = True
        '
        'btn_generar2
        '
        Me.btn_generar2.Location = New System.Drawing.Point(26, 88)
        Me.btn_generar2.Name = "btn_generar2"
        Me.btn_generar2.Size = New System.Drawing.Size(212, 23)
        Me.btn_generar2.TabIndex = 2
        Me.btn_generar2.Text = "Generar con tabla"
        Me.btn_generar2.UseVisualStyleBackColor = True
        '
        'btn_tabla
        '
        Me.btn_tabla.Location = New System.Drawing.Point(26, 117)
        Me.btn_tabla.Name = "btn_tabla"
        Me.btn_tabla.Size = New System.Drawing.Size(212, 23)
        Me.btn_tabla.TabIndex = 3
        Me.btn_tabla.Text = "Tabla 6 x 3"
        Me.btn_tabla.UseVisualStyleBackColor = True
        '
        'anchos_columnas
        '
        Me.anchos_columnas.Location = New System.Drawing.Point(26, 146)
        Me.anchos_columnas.Name = "anchos_columnas"
        Me.anchos_columnas.Size = New System.Drawing.Size(212, 23)
        Me.anchos_columnas.TabIndex = 4
        Me.anchos_columnas.Text = "Tabla diferentes anchos"
        Me.anchos_columnas.UseVisualStyleBackColor = True
        '
        'btn_varias_paginas
        '
        Me.btn_varias_paginas.Location = New System.Drawing.Point(26, 175)
        Me.btn_varias_paginas.Name = "btn_varias_paginas"
        Me.btn_varias_paginas.Size = New System.Drawing.Size(212, 23)
        Me.btn_varias_paginas.TabIndex = 5
        Me.btn_varias_paginas.Text = "Varias páginas"
        Me.btn_varias_paginas.UseVisualStyleBackColor = True
        '
        'btn_inicio_tabla
        '
        Me.btn_inicio_tabla.Location = New System.Drawing.Point(26, 204)
        Me.btn_inicio_tabla.Name = "btn_inicio_tabla"
        Me.btn_inicio_tabla.Size = New System.Drawing.Size(212, 23)
        Me.btn_inicio_tabla.TabIndex = 6
        Me.btn_inicio_tabla.Text = "Iniciar tabla en x punto"
        Me.btn_inicio_tabla.UseVisualStyleBackColor = True
        '
        'btn_tabla_sin_bordes
        '
        Me.btn_tabla_sin_bordes.Location = New System.Drawing.Point(26, 233)
        Me.btn_tabla_sin_bordes.Name = "btn_tabla_sin_bordes"
        Me.btn_tabla_sin_bordes.Size = New System.Drawing.Size(212, 23)
        Me.btn_tabla_sin_bordes.TabIndex = 7
        Me.btn_tabla_sin_bordes.Text = "Tabla sin bordes"
        Me.btn_tabla_sin_bordes.UseVisualStyleBackColor = True
        '
        'btn_tabla_fuentes
        '
        Me.btn_tabla_fuentes.Location = New System.Drawing.Point(26, 262)
        Me.btn_tabla_fuentes.Name = "btn_tabla_fuentes"
        Me.btn_tabla_fuentes.Size = New System.Drawing.Size(212, 23)
        Me.btn_tabla_fuentes.TabIndex = 8
        Me.btn_tabla_fuentes.Text = "Tabla con fuentes"
        Me.btn_tabla_fuentes.UseVisualStyleBackColor = True
        '
        'btn_tabla_borde
        '
        Me.btn_tabla_borde.Location = New System.Drawing.Point(26, 291)
        Me.btn_tabla_borde.Name = "btn_tabla_borde"
        Me.btn_tabla_borde.Size = New System.Drawing.Size(212, 23)
        Me.btn_tabla_borde.TabIndex = 9
        Me.btn_tabla_borde.Text = "Tabla 5cm del borde"
        Me.btn_tabla_borde.UseVisualStyleBackColor = True
        '
        'btn_alto_celda
        '
        Me.btn_alto_celda.Location = New System.Drawing.Point(26, 320)
        Me.btn_alto_celda.Name = "btn_alto_celda"
        Me.btn_alto_celda.Size = New System.Drawing.Size(212, 23)
        Me.btn_alto_celda.TabIndex = 10
        Me.btn_alto_celda.Text = "Alto de la celda"
        Me.btn_alto_celda.UseVisualStyleBackColor = True
        '
        'btn_alto_tabla
        '
        Me.btn_alto_tabla.Location = New System.Drawing.Point(26, 349)
        Me.btn_alto_tabla.Name = "btn_alto_tabla"
        Me.btn_alto_tabla.Size = New System.Drawing.Size(212, 23)
        Me.btn_alto_tabla.TabIndex = 11
        Me.btn_alto_tabla.Text = "Alto de la tabla"
        Me.btn_alto_tabla.UseVisualStyleBackColor = True
        '
        'FrmPdfCeldas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(266, 401)
        Me.Controls.Add(Me.btn_alto_tabla)
        Me.Controls.Add(Me.btn_alto_celda)
        Me.Controls.Add(Me.btn_tabla_borde)
        Me.Controls.Add(Me.btn_tabla_fuentes)
        Me.Controls.Add(Me.btn_tabla_sin_bordes)
        Me.Controls.Add(Me.btn_inicio_tabla)
        Me.Controls.Add(Me.btn_varias_paginas)
        Me.Controls.Add(Me.anchos_columnas)
        Me.Controls.Add(Me.btn_tabla)
        Me.Controls.Add(Me.btn_generar2)
        Me.Controls.Add(Me.btn_generar1)
        Me.Controls.Add(Me.btn_generar)
        Me.Name = "FrmPdfCeldas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmPdfCeldas"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_generar As Button
    Friend WithEvents btn_generar1 As Button
    Friend WithEvents btn_generar2 As Button
    Friend WithEvents btn_tabla As Button
    Friend WithEvents anchos_columnas As Button
    Friend WithEvents btn_varias_paginas As Button
    Friend WithEvents btn_inicio_tabla As Button
    Friend WithEvents btn_tabla_sin_bordes As Button
    Friend WithEvents btn_tabla_fuentes As Button
    Friend WithEvents btn_tabla_borde As Button
    Friend WithEvents btn_alto_celda As Button
    Friend WithEvents btn_alto_tabla As Button
End Class
