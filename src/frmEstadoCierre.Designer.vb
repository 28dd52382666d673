<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEstadoCierre
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents grpProceso As System.Windows.Forms.GroupBox
    Friend WithEvents lblProceso As System.Windows.Forms.Label
    Friend WithEvents lblProcF As System.Windows.Forms.Label
    Friend WithEvents lblProcI As System.Windows.Forms.Label
    Friend WithEvents pgrProceso As System.Windows.Forms.ProgressBar
    Friend WithEvents gpbCierre As System.Windows.Forms.GroupBox
    Friend WithEvents lblCaja As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblEstado As System.Windows.Forms.Label
    Friend WithEvents gpbDCierre As System.Windows.Forms.GroupBox
    Friend WithEvents lblTarjeta As System.Windows.Forms.Label
    Friend WithEvents lblMontAn As System.Windows.Forms.Label
    Friend WithEvents lblMontDev As System.Windows.Forms.Label
    Friend WithEvents lblMontComp As System.Windows.Forms.Label
    Friend WithEvents lblTotAn As System.Windows.Forms.Label
    Friend WithEvents lblTotDev As System.Windows.Forms.Label
    Friend WithEvents lblTotComp As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tmrCierre As System.Windows.Forms.Timer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEstadoCierre))
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.grpProceso = New System.Windows.Forms.GroupBox
        Me.lblProceso = New System.Windows.Forms.Label
        Me.lblProcF = New System.Windows.Forms.Label
        Me.lblProcI = New System.Windows.Forms.Label
        Me.pgrProceso = New System.Windows.Forms.ProgressBar
        Me.tmrCierre = New System.Windows.Forms.Timer(Me.components)
        Me.gpbCierre = New System.Windows.Forms.GroupBox
        Me.lblCaja = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblEstado = New System.Windows.Forms.Label
        Me.gpbDCierre = New System.Windows.Forms.GroupBox
        Me.lblTarjeta = New System.Windows.Forms.Label
        Me.lblMontAn = New System.Windows.Forms.Label
        Me.lblMontDev = New System.Windows.Forms.Label
        Me.lblMontComp = New System.Windows.Forms.Label
        Me.lblTotAn = New System.Windows.Forms.Label
        Me.lblTotDev = New System.Windows.Forms.Label
        Me.lblTotComp = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpProceso.SuspendLayout()
        Me.gpbCierre.SuspendLayout()
        Me.gpbDCierre.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelar.Location = New System.Drawing.Point(325, 232)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(75, 30)
        Me.cmdCancelar.TabIndex = 17
        Me.cmdCancelar.Text = "&Salir"
        '
        'grpProceso
        '
        Me.grpProceso.Controls.Add(Me.lblProceso)
        Me.grpProceso.Controls.Add(Me.lblProcF)
        Me.grpProceso.Controls.Add(Me.lblProcI)
        Me.grpProceso.Controls.Add(Me.pgrProceso)
        Me.grpProceso.Location = New System.Drawing.Point(30, 60)
        Me.grpProceso.Name = "grpProceso"
        Me.grpProceso.Size = New System.Drawing.Size(350, 100)
        Me.grpProceso.TabIndex = 19
        Me.grpProceso.TabStop = False
        '
        'lblProceso
        '
        Me.lblProceso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProceso.Location = New System.Drawing.Point(15, 64)
        Me.lblProceso.Name = "lblProceso"
        Me.lblProceso.Size = New System.Drawing.Size(310, 20)
        Me.lblProceso.TabIndex = 4
        Me.lblProceso.Text = "Procesando"
        Me.lblProceso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProcF
        '
        Me.lblProcF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcF.Location = New System.Drawing.Point(285, 24)
        Me.lblProcF.Name = "lblProcF"
        Me.lblProcF.Size = New System.Drawing.Size(40, 15)
        Me.lblProcF.TabIndex = 3
        Me.lblProcF.Text = "1"
        Me.lblProcF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProcI
        '
        Me.lblProcI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcI.Location = New System.Drawing.Point(15, 24)
        Me.lblProcI.Name = "lblProcI"
        Me.lblProcI.Size = New System.Drawing.Size(35, 15)
        Me.lblProcI.TabIndex = 2
        Me.lblProcI.Text = "1"
        Me.lblProcI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pgrProceso
        '
        Me.pgrProceso.Location = New System.Drawing.Point(15, 44)
        Me.pgrProceso.Maximum = 0
        Me.pgrProceso.Name = "pgrProceso"
        Me.pgrProceso.Size = New System.Drawing.Size(310, 15)
        Me.pgrProceso.TabIndex = 1
        '
        'gpbCierre
        '
        Me.gpbCierre.Controls.Add(Me.lblCaja)
        Me.gpbCierre.Controls.Add(Me.Label7)
        Me.gpbCierre.Controls.Add(Me.lblEstado)
        Me.gpbCierre.Controls.Add(Me.gpbDCierre)
        Me.gpbCierre.Controls.Add(Me.Label1)
        Me.gpbCierre.Location = New System.Drawing.Point(5, 2)
        Me.gpbCierre.Name = "gpbCierre"
        Me.gpbCierre.Size = New System.Drawing.Size(400, 220)
        Me.gpbCierre.TabIndex = 20
        Me.gpbCierre.TabStop = False
        '
        'lblCaja
        '
        Me.lblCaja.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaja.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaja.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblCaja.Location = New System.Drawing.Point(335, 15)
        Me.lblCaja.Name = "lblCaja"
        Me.lblCaja.Size = New System.Drawing.Size(55, 22)
        Me.lblCaja.TabIndex = 8
        Me.lblCaja.Text = "0"
        Me.lblCaja.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(280, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 22)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Caja :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEstado
        '
        Me.lblEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstado.Location = New System.Drawing.Point(15, 175)
        Me.lblEstado.Name = "lblEstado"
        Me.lblEstado.Size = New System.Drawing.Size(370, 40)
        Me.lblEstado.TabIndex = 6
        Me.lblEstado.Text = "Procesando"
        Me.lblEstado.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gpbDCierre
        '
        Me.gpbDCierre.Controls.Add(Me.lblTarjeta)
        Me.gpbDCierre.Controls.Add(Me.lblMontAn)
        Me.gpbDCierre.Controls.Add(Me.lblMontDev)
        Me.gpbDCierre.Controls.Add(Me.lblMontComp)
        Me.gpbDCierre.Controls.Add(Me.lblTotAn)
        Me.gpbDCierre.Controls.Add(Me.lblTotDev)
        Me.gpbDCierre.Controls.Add(Me.lblTotComp)
        Me.gpbDCierre.Controls.Add(Me.Label6)
        Me.gpbDCierre.Controls.Add(Me.Label5)
        Me.gpbDCierre.Controls.Add(Me.Label4)
        Me.gpbDCierre.Controls.Add(Me.Label3)
        Me.gpbDCierre.Controls.Add(Me.Label2)
        Me.gpbDCierre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpbDCierre.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gpbDCierre.Location = New System.Drawing.Point(10, 40)
        Me.gpbDCierre.Name = "gpbDCierre"
        Me.gpbDCierre.Size = New System.Drawing.Size(380, 125)
        Me.gpbDCierre.TabIndex = 1
        Me.gpbDCierre.TabStop = False
        Me.gpbDCierre.Text = " Transacciones "
        '
        'lblTarjeta
        '
        Me.lblTarjeta.BackColor = System.Drawing.SystemColors.Control
        Me.lblTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTarjeta.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblTarjeta.Location = New System.Drawing.Point(15, 20)
        Me.lblTarjeta.Name = "lblTarjeta"
        Me.lblTarjeta.Size = New System.Drawing.Size(125, 22)
        Me.lblTarjeta.TabIndex = 11
        Me.lblTarjeta.Text = "Tarjeta"
        Me.lblTarjeta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMontAn
        '
        Me.lblMontAn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMontAn.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.lblMontAn.Location = New System.Drawing.Point(260, 100)
        Me.lblMontAn.Name = "lblMontAn"
        Me.lblMontAn.Size = New System.Drawing.Size(100, 20)
        Me.lblMontAn.TabIndex = 10
        Me.lblMontAn.Text = "0.00"
        Me.lblMontAn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMontDev
        '
        Me.lblMontDev.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMontDev.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.lblMontDev.Location = New System.Drawing.Point(260, 75)
        Me.lblMontDev.Name = "lblMontDev"
        Me.lblMontDev.Size = New System.Drawing.Size(100, 20)
        Me.lblMontDev.TabIndex = 9
        Me.lblMontDev.Text = "0.00"
        Me.lblMontDev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMontComp
        '
        Me.lblMontComp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMontComp.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.lblMontComp.Location = New System.Drawing.Point(260, 50)
        Me.lblMontComp.Name = "lblMontComp"
        Me.lblMontComp.Size = New System.Drawing.Size(100, 20)
        Me.lblMontComp.TabIndex = 8
        Me.lblMontComp.Text = "0.00"
        Me.lblMontComp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotAn
        '
        Me.lblTotAn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotAn.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.lblTotAn.Location = New System.Drawing.Point(140, 100)
        Me.lblTotAn.Name = "lblTotAn"
        Me.lblTotAn.Size = New System.Drawing.Size(100, 20)
        Me.lblTotAn.TabIndex = 7
        Me.lblTotAn.Text = "0"
        Me.lblTotAn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotDev
        '
        Me.lblTotDev.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotDev.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.lblTotDev.Location = New System.Drawing.Point(140, 75)
        Me.lblTotDev.Name = "lblTotDev"
        Me.lblTotDev.Size = New System.Drawing.Size(100, 20)
        Me.lblTotDev.TabIndex = 6
        Me.lblTotDev.Text = "0"
        Me.lblTotDev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotComp
        '
        Me.lblTotComp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotComp.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.lblTotComp.Location = New System.Drawing.Point(140, 50)
        Me.lblTotComp.Name = "lblTotComp"
        Me.lblTotComp.Size = New System.Drawing.Size(100, 20)
        Me.lblTotComp.TabIndex = 5
        Me.lblTotComp.Text = "0"
        Me.lblTotComp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label6.Location = New System.Drawing.Point(275, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 30)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Total                          Montos"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label5.Location = New System.Drawing.Point(145, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 30)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Total Operaciones"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label4.Location = New System.Drawing.Point(15, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Devoluciones"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label3.Location = New System.Drawing.Point(15, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Anulaciones"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.Label2.Location = New System.Drawing.Point(15, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Compras"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(215, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Procesando Cierre"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmEstadoCierre
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(412, 270)
        Me.Controls.Add(Me.grpProceso)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.gpbCierre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEstadoCierre"
        Me.Text = "TA-Punto ( Cierre de Lote ISO )"
        Me.grpProceso.ResumeLayout(False)
        Me.gpbCierre.ResumeLayout(False)
        Me.gpbDCierre.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
