<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSeleccionaCiclo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbSeleccionaCiclo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.labDetalleCiclo = New System.Windows.Forms.Label()
        Me.bContinuar = New System.Windows.Forms.Button()
        Me.labEstado = New System.Windows.Forms.Label()
        Me.bCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cbSeleccionaCiclo
        '
        Me.cbSeleccionaCiclo.BackColor = System.Drawing.Color.White
        Me.cbSeleccionaCiclo.DropDownHeight = 116
        Me.cbSeleccionaCiclo.DropDownWidth = 129
        Me.cbSeleccionaCiclo.Font = New System.Drawing.Font("Arial", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSeleccionaCiclo.ForeColor = System.Drawing.Color.Black
        Me.cbSeleccionaCiclo.FormattingEnabled = True
        Me.cbSeleccionaCiclo.IntegralHeight = False
        Me.cbSeleccionaCiclo.ItemHeight = 16
        Me.cbSeleccionaCiclo.Location = New System.Drawing.Point(73, 65)
        Me.cbSeleccionaCiclo.Name = "cbSeleccionaCiclo"
        Me.cbSeleccionaCiclo.Size = New System.Drawing.Size(122, 24)
        Me.cbSeleccionaCiclo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(175, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ciclo escolar"
        '
        'labDetalleCiclo
        '
        Me.labDetalleCiclo.BackColor = System.Drawing.Color.Transparent
        Me.labDetalleCiclo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labDetalleCiclo.ForeColor = System.Drawing.Color.Gray
        Me.labDetalleCiclo.Location = New System.Drawing.Point(212, 67)
        Me.labDetalleCiclo.Name = "labDetalleCiclo"
        Me.labDetalleCiclo.Size = New System.Drawing.Size(151, 20)
        Me.labDetalleCiclo.TabIndex = 1
        Me.labDetalleCiclo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bContinuar
        '
        Me.bContinuar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bContinuar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bContinuar.ForeColor = System.Drawing.Color.Blue
        Me.bContinuar.Location = New System.Drawing.Point(100, 162)
        Me.bContinuar.Name = "bContinuar"
        Me.bContinuar.Size = New System.Drawing.Size(84, 25)
        Me.bContinuar.TabIndex = 2
        Me.bContinuar.Text = "Continuar"
        Me.bContinuar.UseVisualStyleBackColor = True
        '
        'labEstado
        '
        Me.labEstado.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labEstado.Location = New System.Drawing.Point(215, 90)
        Me.labEstado.Name = "labEstado"
        Me.labEstado.Size = New System.Drawing.Size(148, 15)
        Me.labEstado.TabIndex = 1
        Me.labEstado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labEstado.Visible = False
        '
        'bCancelar
        '
        Me.bCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bCancelar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bCancelar.ForeColor = System.Drawing.Color.Red
        Me.bCancelar.Location = New System.Drawing.Point(253, 162)
        Me.bCancelar.Name = "bCancelar"
        Me.bCancelar.Size = New System.Drawing.Size(84, 25)
        Me.bCancelar.TabIndex = 2
        Me.bCancelar.Text = "Cancelar"
        Me.bCancelar.UseVisualStyleBackColor = True
        '
        'FSeleccionaCiclo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(436, 199)
        Me.ControlBox = False
        Me.Controls.Add(Me.bCancelar)
        Me.Controls.Add(Me.bContinuar)
        Me.Controls.Add(Me.labDetalleCiclo)
        Me.Controls.Add(Me.labEstado)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbSeleccionaCiclo)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(452, 238)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(452, 238)
        Me.Name = "FSeleccionaCiclo"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Seleccionar ..."
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbSeleccionaCiclo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents labDetalleCiclo As System.Windows.Forms.Label
    Friend WithEvents bContinuar As System.Windows.Forms.Button
    Friend WithEvents labEstado As System.Windows.Forms.Label
    Friend WithEvents bCancelar As System.Windows.Forms.Button
End Class
