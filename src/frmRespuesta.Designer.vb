<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRespuesta
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblOperacion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTransaccion As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTarjeta As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNroTarjeta As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblAprobado As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblRespuesta As System.Windows.Forms.Label
    Friend WithEvents gpbManual As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtAutorizacion As System.Windows.Forms.TextBox
    Friend WithEvents cmdAutorizar As System.Windows.Forms.Button
    Friend WithEvents cmdManual As System.Windows.Forms.Button
    Friend WithEvents cmdConfirmar As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblOperacion = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTransaccion = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblTarjeta = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblNroTarjeta = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblAprobado = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblRespuesta = New System.Windows.Forms.Label
        Me.gpbManual = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtAutorizacion = New System.Windows.Forms.TextBox
        Me.cmdAutorizar = New System.Windows.Forms.Button
        Me.cmdManual = New System.Windows.Forms.Button
        Me.cmdConfirmar = New System.Windows.Forms.Button
        Me.gpbManual.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblOperacion
        '
        Me.lblOperacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperacion.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblOperacion.Location = New System.Drawing.Point(12, 12)
        Me.lblOperacion.Name = "lblOperacion"
        Me.lblOperacion.Size = New System.Drawing.Size(396, 24)
        Me.lblOperacion.TabIndex = 0
        Me.lblOperacion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Transacción:"
        '
        'lblTransaccion
        '
        Me.lblTransaccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransaccion.Location = New System.Drawing.Point(118, 48)
        Me.lblTransaccion.Name = "lblTransaccion"
        Me.lblTransaccion.Size = New System.Drawing.Size(290, 20)
        Me.lblTransaccion.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Tarjeta:"
        '
        'lblTarjeta
        '
        Me.lblTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarjeta.Location = New System.Drawing.Point(118, 74)
        Me.lblTarjeta.Name = "lblTarjeta"
        Me.lblTarjeta.Size = New System.Drawing.Size(290, 20)
        Me.lblTarjeta.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Nro. Tarjeta:"
        '
        'lblNroTarjeta
        '
        Me.lblNroTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNroTarjeta.Location = New System.Drawing.Point(118, 100)
        Me.lblNroTarjeta.Name = "lblNroTarjeta"
        Me.lblNroTarjeta.Size = New System.Drawing.Size(290, 20)
        Me.lblNroTarjeta.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Aprobado:"
        '
        'lblAprobado
        '
        Me.lblAprobado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAprobado.Location = New System.Drawing.Point(118, 126)
        Me.lblAprobado.Name = "lblAprobado"
        Me.lblAprobado.Size = New System.Drawing.Size(290, 20)
        Me.lblAprobado.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Respuesta:"
        '
        'lblRespuesta
        '
        Me.lblRespuesta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRespuesta.Location = New System.Drawing.Point(118, 152)
        Me.lblRespuesta.Name = "lblRespuesta"
        Me.lblRespuesta.Size = New System.Drawing.Size(290, 40)
        Me.lblRespuesta.TabIndex = 10
        '
        'gpbManual
        '
        Me.gpbManual.Controls.Add(Me.Label6)
        Me.gpbManual.Controls.Add(Me.txtAutorizacion)
        Me.gpbManual.Controls.Add(Me.cmdAutorizar)
        Me.gpbManual.Location = New System.Drawing.Point(12, 198)
        Me.gpbManual.Name = "gpbManual"
        Me.gpbManual.Size = New System.Drawing.Size(396, 56)
        Me.gpbManual.TabIndex = 11
        Me.gpbManual.TabStop = False
        Me.gpbManual.Text = " Autorización Manual "
        Me.gpbManual.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Autorización:"
        '
        'txtAutorizacion
        '
        Me.txtAutorizacion.Location = New System.Drawing.Point(106, 22)
        Me.txtAutorizacion.MaxLength = 20
        Me.txtAutorizacion.Name = "txtAutorizacion"
        Me.txtAutorizacion.Size = New System.Drawing.Size(170, 20)
        Me.txtAutorizacion.TabIndex = 1
        '
        'cmdAutorizar
        '
        Me.cmdAutorizar.Location = New System.Drawing.Point(286, 19)
        Me.cmdAutorizar.Name = "cmdAutorizar"
        Me.cmdAutorizar.Size = New System.Drawing.Size(100, 26)
        Me.cmdAutorizar.TabIndex = 2
        Me.cmdAutorizar.Text = "Autorizar"
        '
        'cmdManual
        '
        Me.cmdManual.Location = New System.Drawing.Point(192, 266)
        Me.cmdManual.Name = "cmdManual"
        Me.cmdManual.Size = New System.Drawing.Size(100, 30)
        Me.cmdManual.TabIndex = 12
        Me.cmdManual.Text = "Manual"
        '
        'cmdConfirmar
        '
        Me.cmdConfirmar.Location = New System.Drawing.Point(308, 266)
        Me.cmdConfirmar.Name = "cmdConfirmar"
        Me.cmdConfirmar.Size = New System.Drawing.Size(100, 30)
        Me.cmdConfirmar.TabIndex = 13
        Me.cmdConfirmar.Text = "Confirmar"
        '
        'frmRespuesta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 308)
        Me.Controls.Add(Me.lblOperacion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblTransaccion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblTarjeta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblNroTarjeta)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblAprobado)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblRespuesta)
        Me.Controls.Add(Me.gpbManual)
        Me.Controls.Add(Me.cmdManual)
        Me.Controls.Add(Me.cmdConfirmar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRespuesta"
        Me.ShowInTaskbar = False
        Me.Text = "TA-Punto ( Respuesta )"
        Me.gpbManual.ResumeLayout(False)
        Me.gpbManual.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
