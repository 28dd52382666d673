<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPruebaTAP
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPruebaTAP))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnTaPunto = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnConfig = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.pnlEstado = New System.Windows.Forms.Panel
        Me.lblConexion = New System.Windows.Forms.Label
        Me.lblReImpresion = New System.Windows.Forms.Label
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel
        Me.pnlTaPunto = New System.Windows.Forms.Panel
        Me.gpbTarjeta = New System.Windows.Forms.GroupBox
        Me.gpbDTarjeta = New System.Windows.Forms.GroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.txtCVC = New System.Windows.Forms.TextBox
        Me.txtVencimiento = New System.Windows.Forms.TextBox
        Me.txtControl = New System.Windows.Forms.TextBox
        Me.txtNroTarjeta = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTitular = New System.Windows.Forms.Label
        Me.txtTitular = New System.Windows.Forms.TextBox
        Me.gpbMonto = New System.Windows.Forms.GroupBox
        Me.txtMonto = New System.Windows.Forms.TextBox
        Me.lblSimbolo = New System.Windows.Forms.Label
        Me.optDolares = New System.Windows.Forms.RadioButton
        Me.optPesos = New System.Windows.Forms.RadioButton
        Me.gpbITransaccion = New System.Windows.Forms.GroupBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.txtCuotas = New System.Windows.Forms.TextBox
        Me.cmbTarjetaTipo = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblNroDocOrg = New System.Windows.Forms.Label
        Me.lblNroDocumento = New System.Windows.Forms.Label
        Me.lblCuotas = New System.Windows.Forms.Label
        Me.lblPlan = New System.Windows.Forms.Label
        Me.txtDocDGI = New System.Windows.Forms.TextBox
        Me.txtNroDocOrg = New System.Windows.Forms.TextBox
        Me.gpbDEmpresa = New System.Windows.Forms.GroupBox
        Me.lblCaja = New System.Windows.Forms.Label
        Me.lblEmpresa = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdProcesar = New System.Windows.Forms.Button
        Me.cmdNueva = New System.Windows.Forms.Button
        Me.gpbOperacion = New System.Windows.Forms.GroupBox
        Me.optCierre = New System.Windows.Forms.RadioButton
        Me.optConsulta = New System.Windows.Forms.RadioButton
        Me.optDevolucion = New System.Windows.Forms.RadioButton
        Me.optCompra = New System.Windows.Forms.RadioButton
        Me.gpbICierre = New System.Windows.Forms.GroupBox
        Me.lblICierre = New System.Windows.Forms.Label
        Me.lblITarjeta = New System.Windows.Forms.Label
        Me.gpbCierre = New System.Windows.Forms.GroupBox
        Me.lblFecha = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.gpbDCierre = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbTarjeta = New System.Windows.Forms.ComboBox
        Me.pnlImpresion = New System.Windows.Forms.Panel
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtDirTelComercio = New System.Windows.Forms.TextBox
        Me.txtRucComercio = New System.Windows.Forms.TextBox
        Me.txtNomComercio = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdActualImpre = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.fmImpresora = New System.Windows.Forms.GroupBox
        Me.lblComm = New System.Windows.Forms.Label
        Me.lblImpWin = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.CboComm = New System.Windows.Forms.ComboBox
        Me.CboImpWIN = New System.Windows.Forms.ComboBox
        Me.cboCopias = New System.Windows.Forms.ComboBox
        Me.cboModImpresora = New System.Windows.Forms.ComboBox
        Me.cboImpresora = New System.Windows.Forms.ComboBox
        Me.cboDestino = New System.Windows.Forms.ComboBox
        Me.chkImpresion = New System.Windows.Forms.CheckBox
        Me.pnlConfig = New System.Windows.Forms.Panel
        Me.fmConf2 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtDeposito = New System.Windows.Forms.TextBox
        Me.txtCaja = New System.Windows.Forms.TextBox
        Me.txtEmpresa = New System.Windows.Forms.TextBox
        Me.fmConf1 = New System.Windows.Forms.GroupBox
        Me.fmTransP = New System.Windows.Forms.GroupBox
        Me.cmbMoneda = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmdActualizar = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdConfUDL = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtRutaUDL = New System.Windows.Forms.TextBox
        Me.fmConexionIp = New System.Windows.Forms.GroupBox
        Me.txtDireccionIP = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.ToolStrip1.SuspendLayout()
        Me.pnlEstado.SuspendLayout()
        Me.pnlTaPunto.SuspendLayout()
        Me.gpbTarjeta.SuspendLayout()
        Me.gpbDTarjeta.SuspendLayout()
        Me.gpbMonto.SuspendLayout()
        Me.gpbITransaccion.SuspendLayout()
        Me.gpbDEmpresa.SuspendLayout()
        Me.gpbOperacion.SuspendLayout()
        Me.gpbICierre.SuspendLayout()
        Me.gpbCierre.SuspendLayout()
        Me.gpbDCierre.SuspendLayout()
        Me.pnlImpresion.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.fmImpresora.SuspendLayout()
        Me.pnlConfig.SuspendLayout()
        Me.fmConf2.SuspendLayout()
        Me.fmConf1.SuspendLayout()
        Me.fmTransP.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.fmConexionIp.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnTaPunto, Me.ToolStripSeparator1, Me.btnConfig, Me.ToolStripSeparator2, Me.btnImprimir, Me.ToolStripSeparator3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(78, 414)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnTaPunto
        '
        Me.btnTaPunto.Checked = True
        Me.btnTaPunto.CheckOnClick = True
        Me.btnTaPunto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnTaPunto.Image = CType(resources.GetObject("btnTaPunto.Image"), System.Drawing.Image)
        Me.btnTaPunto.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnTaPunto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTaPunto.Name = "btnTaPunto"
        Me.btnTaPunto.Size = New System.Drawing.Size(75, 49)
        Me.btnTaPunto.Text = "TA-Punto"
        Me.btnTaPunto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTaPunto.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(75, 6)
        '
        'btnConfig
        '
        Me.btnConfig.CheckOnClick = True
        Me.btnConfig.Image = CType(resources.GetObject("btnConfig.Image"), System.Drawing.Image)
        Me.btnConfig.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnConfig.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConfig.Name = "btnConfig"
        Me.btnConfig.Size = New System.Drawing.Size(75, 44)
        Me.btnConfig.Text = "Configuración"
        Me.btnConfig.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnConfig.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(75, 6)
        '
        'btnImprimir
        '
        Me.btnImprimir.CheckOnClick = True
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(75, 44)
        Me.btnImprimir.Text = "Impresión"
        Me.btnImprimir.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(75, 6)
        '
        'pnlEstado
        '
        Me.pnlEstado.Controls.Add(Me.lblConexion)
        Me.pnlEstado.Controls.Add(Me.lblReImpresion)
        Me.pnlEstado.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlEstado.Location = New System.Drawing.Point(0, 414)
        Me.pnlEstado.Name = "pnlEstado"
        Me.pnlEstado.Size = New System.Drawing.Size(532, 40)
        Me.pnlEstado.TabIndex = 7
        '
        'lblConexion
        '
        Me.lblConexion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblConexion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConexion.Location = New System.Drawing.Point(296, 11)
        Me.lblConexion.Name = "lblConexion"
        Me.lblConexion.Size = New System.Drawing.Size(232, 20)
        Me.lblConexion.TabIndex = 18
        Me.lblConexion.Text = "Conexión Cerrada"
        '
        'lblReImpresion
        '
        Me.lblReImpresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReImpresion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReImpresion.Location = New System.Drawing.Point(12, 14)
        Me.lblReImpresion.Name = "lblReImpresion"
        Me.lblReImpresion.Size = New System.Drawing.Size(115, 15)
        Me.lblReImpresion.TabIndex = 17
        Me.lblReImpresion.Text = "<F3> ReImpresion"
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(0, 166)
        '
        'pnlTaPunto
        '
        Me.pnlTaPunto.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTaPunto.Controls.Add(Me.gpbTarjeta)
        Me.pnlTaPunto.Location = New System.Drawing.Point(48, 1)
        Me.pnlTaPunto.Name = "pnlTaPunto"
        Me.pnlTaPunto.Size = New System.Drawing.Size(478, 447)
        Me.pnlTaPunto.TabIndex = 11
        '
        'gpbTarjeta
        '
        Me.gpbTarjeta.Controls.Add(Me.gpbDTarjeta)
        Me.gpbTarjeta.Controls.Add(Me.gpbMonto)
        Me.gpbTarjeta.Controls.Add(Me.gpbITransaccion)
        Me.gpbTarjeta.Controls.Add(Me.gpbDEmpresa)
        Me.gpbTarjeta.Controls.Add(Me.cmdCancelar)
        Me.gpbTarjeta.Controls.Add(Me.cmdProcesar)
        Me.gpbTarjeta.Controls.Add(Me.cmdNueva)
        Me.gpbTarjeta.Controls.Add(Me.gpbOperacion)
        Me.gpbTarjeta.Controls.Add(Me.gpbICierre)
        Me.gpbTarjeta.Controls.Add(Me.gpbCierre)
        Me.gpbTarjeta.Controls.Add(Me.gpbDCierre)
        Me.gpbTarjeta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gpbTarjeta.Location = New System.Drawing.Point(39, 15)
        Me.gpbTarjeta.Name = "gpbTarjeta"
        Me.gpbTarjeta.Size = New System.Drawing.Size(430, 400)
        Me.gpbTarjeta.TabIndex = 2
        Me.gpbTarjeta.TabStop = False
        '
        'gpbDTarjeta
        '
        Me.gpbDTarjeta.Controls.Add(Me.TextBox1)
        Me.gpbDTarjeta.Controls.Add(Me.txtCVC)
        Me.gpbDTarjeta.Controls.Add(Me.txtVencimiento)
        Me.gpbDTarjeta.Controls.Add(Me.txtControl)
        Me.gpbDTarjeta.Controls.Add(Me.txtNroTarjeta)
        Me.gpbDTarjeta.Controls.Add(Me.Label5)
        Me.gpbDTarjeta.Controls.Add(Me.Label4)
        Me.gpbDTarjeta.Controls.Add(Me.Label3)
        Me.gpbDTarjeta.Controls.Add(Me.Label2)
        Me.gpbDTarjeta.Controls.Add(Me.Label1)
        Me.gpbDTarjeta.Controls.Add(Me.lblTitular)
        Me.gpbDTarjeta.Controls.Add(Me.txtTitular)
        Me.gpbDTarjeta.Location = New System.Drawing.Point(10, 124)
        Me.gpbDTarjeta.Name = "gpbDTarjeta"
        Me.gpbDTarjeta.Size = New System.Drawing.Size(410, 120)
        Me.gpbDTarjeta.TabIndex = 18
        Me.gpbDTarjeta.TabStop = False
        Me.gpbDTarjeta.Text = " Datos de la Tarjeta "
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        Me.TextBox1.Location = New System.Drawing.Point(298, 80)
        Me.TextBox1.MaxLength = 20
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(102, 24)
        Me.TextBox1.TabIndex = 16
        '
        'txtCVC
        '
        Me.txtCVC.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        Me.txtCVC.Location = New System.Drawing.Point(198, 80)
        Me.txtCVC.MaxLength = 20
        Me.txtCVC.Name = "txtCVC"
        Me.txtCVC.Size = New System.Drawing.Size(60, 24)
        Me.txtCVC.TabIndex = 15
        '
        'txtVencimiento
        '
        Me.txtVencimiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        Me.txtVencimiento.Location = New System.Drawing.Point(90, 81)
        Me.txtVencimiento.MaxLength = 20
        Me.txtVencimiento.Name = "txtVencimiento"
        Me.txtVencimiento.Size = New System.Drawing.Size(60, 24)
        Me.txtVencimiento.TabIndex = 14
        '
        'txtControl
        '
        Me.txtControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        Me.txtControl.Location = New System.Drawing.Point(340, 53)
        Me.txtControl.MaxLength = 20
        Me.txtControl.Name = "txtControl"
        Me.txtControl.Size = New System.Drawing.Size(60, 24)
        Me.txtControl.TabIndex = 13
        '
        'txtNroTarjeta
        '
        Me.txtNroTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold)
        Me.txtNroTarjeta.Location = New System.Drawing.Point(90, 51)
        Me.txtNroTarjeta.MaxLength = 20
        Me.txtNroTarjeta.Name = "txtNroTarjeta"
        Me.txtNroTarjeta.Size = New System.Drawing.Size(195, 24)
        Me.txtNroTarjeta.TabIndex = 12
        Me.txtNroTarjeta.Text = "45063770914006251234"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(160, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 15)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "C.V.C."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(270, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 15)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "C.I."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Vencimiento "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(295, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Control"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Nro Tarjeta"
        '
        'lblTitular
        '
        Me.lblTitular.Location = New System.Drawing.Point(10, 30)
        Me.lblTitular.Name = "lblTitular"
        Me.lblTitular.Size = New System.Drawing.Size(50, 15)
        Me.lblTitular.TabIndex = 1
        Me.lblTitular.Text = "Titular"
        '
        'txtTitular
        '
        Me.txtTitular.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitular.Location = New System.Drawing.Point(90, 23)
        Me.txtTitular.MaxLength = 20
        Me.txtTitular.Name = "txtTitular"
        Me.txtTitular.Size = New System.Drawing.Size(310, 24)
        Me.txtTitular.TabIndex = 1
        Me.txtTitular.Text = "Titular"
        '
        'gpbMonto
        '
        Me.gpbMonto.Controls.Add(Me.txtMonto)
        Me.gpbMonto.Controls.Add(Me.lblSimbolo)
        Me.gpbMonto.Controls.Add(Me.optDolares)
        Me.gpbMonto.Controls.Add(Me.optPesos)
        Me.gpbMonto.Location = New System.Drawing.Point(150, 15)
        Me.gpbMonto.Name = "gpbMonto"
        Me.gpbMonto.Size = New System.Drawing.Size(270, 100)
        Me.gpbMonto.TabIndex = 1
        Me.gpbMonto.TabStop = False
        Me.gpbMonto.Text = " Monto de la Transaccion "
        '
        'txtMonto
        '
        Me.txtMonto.Font = New System.Drawing.Font("Microsoft Sans Serif", 17.25!, System.Drawing.FontStyle.Bold)
        Me.txtMonto.Location = New System.Drawing.Point(79, 26)
        Me.txtMonto.MaxLength = 20
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(175, 34)
        Me.txtMonto.TabIndex = 17
        Me.txtMonto.Text = "10.23"
        Me.txtMonto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSimbolo
        '
        Me.lblSimbolo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSimbolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimbolo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSimbolo.Location = New System.Drawing.Point(19, 27)
        Me.lblSimbolo.Name = "lblSimbolo"
        Me.lblSimbolo.Size = New System.Drawing.Size(69, 30)
        Me.lblSimbolo.TabIndex = 7
        Me.lblSimbolo.Text = "$u"
        '
        'optDolares
        '
        Me.optDolares.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optDolares.Location = New System.Drawing.Point(180, 70)
        Me.optDolares.Name = "optDolares"
        Me.optDolares.Size = New System.Drawing.Size(80, 20)
        Me.optDolares.TabIndex = 3
        Me.optDolares.Text = " Dolares"
        '
        'optPesos
        '
        Me.optPesos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optPesos.Checked = True
        Me.optPesos.Location = New System.Drawing.Point(85, 70)
        Me.optPesos.Name = "optPesos"
        Me.optPesos.Size = New System.Drawing.Size(65, 20)
        Me.optPesos.TabIndex = 2
        Me.optPesos.TabStop = True
        Me.optPesos.Text = " Pesos"
        '
        'gpbITransaccion
        '
        Me.gpbITransaccion.Controls.Add(Me.TextBox4)
        Me.gpbITransaccion.Controls.Add(Me.txtCuotas)
        Me.gpbITransaccion.Controls.Add(Me.cmbTarjetaTipo)
        Me.gpbITransaccion.Controls.Add(Me.Label8)
        Me.gpbITransaccion.Controls.Add(Me.lblNroDocOrg)
        Me.gpbITransaccion.Controls.Add(Me.lblNroDocumento)
        Me.gpbITransaccion.Controls.Add(Me.lblCuotas)
        Me.gpbITransaccion.Controls.Add(Me.lblPlan)
        Me.gpbITransaccion.Controls.Add(Me.txtDocDGI)
        Me.gpbITransaccion.Controls.Add(Me.txtNroDocOrg)
        Me.gpbITransaccion.Location = New System.Drawing.Point(10, 245)
        Me.gpbITransaccion.Name = "gpbITransaccion"
        Me.gpbITransaccion.Size = New System.Drawing.Size(165, 150)
        Me.gpbITransaccion.TabIndex = 5
        Me.gpbITransaccion.TabStop = False
        Me.gpbITransaccion.Text = " Datos de la Transaccion "
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.TextBox4.Location = New System.Drawing.Point(135, 45)
        Me.TextBox4.MaxLength = 20
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(25, 24)
        Me.TextBox4.TabIndex = 18
        Me.TextBox4.Text = "99"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotas
        '
        Me.txtCuotas.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.txtCuotas.Location = New System.Drawing.Point(55, 45)
        Me.txtCuotas.MaxLength = 20
        Me.txtCuotas.Name = "txtCuotas"
        Me.txtCuotas.Size = New System.Drawing.Size(30, 24)
        Me.txtCuotas.TabIndex = 17
        Me.txtCuotas.Text = "150"
        Me.txtCuotas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbTarjetaTipo
        '
        Me.cmbTarjetaTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTarjetaTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTarjetaTipo.Location = New System.Drawing.Point(65, 20)
        Me.cmbTarjetaTipo.Name = "cmbTarjetaTipo"
        Me.cmbTarjetaTipo.Size = New System.Drawing.Size(95, 23)
        Me.cmbTarjetaTipo.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(5, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 15)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "P.Venta :"
        '
        'lblNroDocOrg
        '
        Me.lblNroDocOrg.Location = New System.Drawing.Point(5, 125)
        Me.lblNroDocOrg.Name = "lblNroDocOrg"
        Me.lblNroDocOrg.Size = New System.Drawing.Size(55, 15)
        Me.lblNroDocOrg.TabIndex = 15
        Me.lblNroDocOrg.Text = "Doc.Org.:"
        '
        'lblNroDocumento
        '
        Me.lblNroDocumento.Location = New System.Drawing.Point(5, 100)
        Me.lblNroDocumento.Name = "lblNroDocumento"
        Me.lblNroDocumento.Size = New System.Drawing.Size(55, 15)
        Me.lblNroDocumento.TabIndex = 14
        Me.lblNroDocumento.Text = "Doc. :"
        '
        'lblCuotas
        '
        Me.lblCuotas.Location = New System.Drawing.Point(5, 50)
        Me.lblCuotas.Name = "lblCuotas"
        Me.lblCuotas.Size = New System.Drawing.Size(55, 15)
        Me.lblCuotas.TabIndex = 13
        Me.lblCuotas.Text = "Cuotas :"
        '
        'lblPlan
        '
        Me.lblPlan.Location = New System.Drawing.Point(100, 50)
        Me.lblPlan.Name = "lblPlan"
        Me.lblPlan.Size = New System.Drawing.Size(35, 15)
        Me.lblPlan.TabIndex = 12
        Me.lblPlan.Text = "Plan :"
        '
        'txtDocDGI
        '
        Me.txtDocDGI.Enabled = False
        Me.txtDocDGI.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocDGI.Location = New System.Drawing.Point(65, 95)
        Me.txtDocDGI.MaxLength = 6
        Me.txtDocDGI.Name = "txtDocDGI"
        Me.txtDocDGI.Size = New System.Drawing.Size(95, 24)
        Me.txtDocDGI.TabIndex = 13
        '
        'txtNroDocOrg
        '
        Me.txtNroDocOrg.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNroDocOrg.Location = New System.Drawing.Point(65, 120)
        Me.txtNroDocOrg.MaxLength = 9
        Me.txtNroDocOrg.Name = "txtNroDocOrg"
        Me.txtNroDocOrg.Size = New System.Drawing.Size(95, 24)
        Me.txtNroDocOrg.TabIndex = 14
        '
        'gpbDEmpresa
        '
        Me.gpbDEmpresa.Controls.Add(Me.lblCaja)
        Me.gpbDEmpresa.Controls.Add(Me.lblEmpresa)
        Me.gpbDEmpresa.Controls.Add(Me.Label11)
        Me.gpbDEmpresa.Controls.Add(Me.Label10)
        Me.gpbDEmpresa.Location = New System.Drawing.Point(180, 245)
        Me.gpbDEmpresa.Name = "gpbDEmpresa"
        Me.gpbDEmpresa.Size = New System.Drawing.Size(240, 75)
        Me.gpbDEmpresa.TabIndex = 11
        Me.gpbDEmpresa.TabStop = False
        Me.gpbDEmpresa.Text = " Informacón de Caja"
        '
        'lblCaja
        '
        Me.lblCaja.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCaja.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaja.Location = New System.Drawing.Point(100, 45)
        Me.lblCaja.Name = "lblCaja"
        Me.lblCaja.Size = New System.Drawing.Size(60, 20)
        Me.lblCaja.TabIndex = 16
        Me.lblCaja.Text = "001"
        '
        'lblEmpresa
        '
        Me.lblEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Location = New System.Drawing.Point(100, 20)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(95, 20)
        Me.lblEmpresa.TabIndex = 15
        Me.lblEmpresa.Text = "LORROBEX"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(15, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 15)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Caja"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(15, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 15)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Empresa"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancelar.Location = New System.Drawing.Point(345, 360)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(75, 30)
        Me.cmdCancelar.TabIndex = 17
        Me.cmdCancelar.Text = "&Salir"
        '
        'cmdProcesar
        '
        Me.cmdProcesar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdProcesar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProcesar.Location = New System.Drawing.Point(260, 360)
        Me.cmdProcesar.Name = "cmdProcesar"
        Me.cmdProcesar.Size = New System.Drawing.Size(80, 30)
        Me.cmdProcesar.TabIndex = 15
        Me.cmdProcesar.Text = "&Autorizar"
        '
        'cmdNueva
        '
        Me.cmdNueva.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNueva.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNueva.Location = New System.Drawing.Point(180, 360)
        Me.cmdNueva.Name = "cmdNueva"
        Me.cmdNueva.Size = New System.Drawing.Size(75, 30)
        Me.cmdNueva.TabIndex = 16
        Me.cmdNueva.Text = "&Nueva"
        '
        'gpbOperacion
        '
        Me.gpbOperacion.Controls.Add(Me.optCierre)
        Me.gpbOperacion.Controls.Add(Me.optConsulta)
        Me.gpbOperacion.Controls.Add(Me.optDevolucion)
        Me.gpbOperacion.Controls.Add(Me.optCompra)
        Me.gpbOperacion.Location = New System.Drawing.Point(10, 15)
        Me.gpbOperacion.Name = "gpbOperacion"
        Me.gpbOperacion.Size = New System.Drawing.Size(135, 100)
        Me.gpbOperacion.TabIndex = 0
        Me.gpbOperacion.TabStop = False
        Me.gpbOperacion.Text = " Tipo de Operacion "
        '
        'optCierre
        '
        Me.optCierre.Location = New System.Drawing.Point(10, 75)
        Me.optCierre.Name = "optCierre"
        Me.optCierre.Size = New System.Drawing.Size(110, 20)
        Me.optCierre.TabIndex = 7
        Me.optCierre.Text = "Cierre de Lote"
        '
        'optConsulta
        '
        Me.optConsulta.Location = New System.Drawing.Point(10, 55)
        Me.optConsulta.Name = "optConsulta"
        Me.optConsulta.Size = New System.Drawing.Size(110, 20)
        Me.optConsulta.TabIndex = 6
        Me.optConsulta.Text = "Consulta"
        '
        'optDevolucion
        '
        Me.optDevolucion.Location = New System.Drawing.Point(10, 35)
        Me.optDevolucion.Name = "optDevolucion"
        Me.optDevolucion.Size = New System.Drawing.Size(110, 20)
        Me.optDevolucion.TabIndex = 5
        Me.optDevolucion.Text = "Devolucion"
        '
        'optCompra
        '
        Me.optCompra.Checked = True
        Me.optCompra.Location = New System.Drawing.Point(10, 15)
        Me.optCompra.Name = "optCompra"
        Me.optCompra.Size = New System.Drawing.Size(110, 20)
        Me.optCompra.TabIndex = 4
        Me.optCompra.TabStop = True
        Me.optCompra.Text = "Compra"
        '
        'gpbICierre
        '
        Me.gpbICierre.Controls.Add(Me.lblICierre)
        Me.gpbICierre.Controls.Add(Me.lblITarjeta)
        Me.gpbICierre.Location = New System.Drawing.Point(10, 245)
        Me.gpbICierre.Name = "gpbICierre"
        Me.gpbICierre.Size = New System.Drawing.Size(165, 150)
        Me.gpbICierre.TabIndex = 16
        Me.gpbICierre.TabStop = False
        Me.gpbICierre.Text = " Cierre de Tarjetas"
        '
        'lblICierre
        '
        Me.lblICierre.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblICierre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblICierre.ForeColor = System.Drawing.SystemColors.Info
        Me.lblICierre.Location = New System.Drawing.Point(5, 45)
        Me.lblICierre.Name = "lblICierre"
        Me.lblICierre.Size = New System.Drawing.Size(155, 100)
        Me.lblICierre.TabIndex = 1
        Me.lblICierre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblITarjeta
        '
        Me.lblITarjeta.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblITarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblITarjeta.ForeColor = System.Drawing.SystemColors.Info
        Me.lblITarjeta.Location = New System.Drawing.Point(5, 15)
        Me.lblITarjeta.Name = "lblITarjeta"
        Me.lblITarjeta.Size = New System.Drawing.Size(155, 25)
        Me.lblITarjeta.TabIndex = 0
        Me.lblITarjeta.Text = "CIERRE DE LOTE"
        Me.lblITarjeta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gpbCierre
        '
        Me.gpbCierre.Controls.Add(Me.lblFecha)
        Me.gpbCierre.Controls.Add(Me.Label7)
        Me.gpbCierre.Location = New System.Drawing.Point(160, 35)
        Me.gpbCierre.Name = "gpbCierre"
        Me.gpbCierre.Size = New System.Drawing.Size(270, 100)
        Me.gpbCierre.TabIndex = 15
        Me.gpbCierre.TabStop = False
        Me.gpbCierre.Text = "Fecha de Cierre de Caja"
        Me.gpbCierre.Visible = False
        '
        'lblFecha
        '
        Me.lblFecha.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFecha.Location = New System.Drawing.Point(115, 35)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(140, 35)
        Me.lblFecha.TabIndex = 1
        Me.lblFecha.Text = "10/12/2005"
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(20, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 35)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Fecha :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gpbDCierre
        '
        Me.gpbDCierre.Controls.Add(Me.Label6)
        Me.gpbDCierre.Controls.Add(Me.cmbTarjeta)
        Me.gpbDCierre.Location = New System.Drawing.Point(20, 148)
        Me.gpbDCierre.Name = "gpbDCierre"
        Me.gpbDCierre.Size = New System.Drawing.Size(410, 120)
        Me.gpbDCierre.TabIndex = 14
        Me.gpbDCierre.TabStop = False
        Me.gpbDCierre.Text = " Tarjeta Cierre "
        Me.gpbDCierre.Visible = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(95, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(245, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Seleccionar Tarjeta a Efectuar Cierre"
        '
        'cmbTarjeta
        '
        Me.cmbTarjeta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTarjeta.Location = New System.Drawing.Point(95, 65)
        Me.cmbTarjeta.Name = "cmbTarjeta"
        Me.cmbTarjeta.Size = New System.Drawing.Size(245, 26)
        Me.cmbTarjeta.TabIndex = 0
        '
        'pnlImpresion
        '
        Me.pnlImpresion.Controls.Add(Me.GroupBox5)
        Me.pnlImpresion.Controls.Add(Me.GroupBox2)
        Me.pnlImpresion.Controls.Add(Me.GroupBox1)
        Me.pnlImpresion.Location = New System.Drawing.Point(48, 2)
        Me.pnlImpresion.Name = "pnlImpresion"
        Me.pnlImpresion.Size = New System.Drawing.Size(477, 447)
        Me.pnlImpresion.TabIndex = 12
        Me.pnlImpresion.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.txtDirTelComercio)
        Me.GroupBox5.Controls.Add(Me.txtRucComercio)
        Me.GroupBox5.Controls.Add(Me.txtNomComercio)
        Me.GroupBox5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox5.Location = New System.Drawing.Point(39, 237)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(420, 108)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Datos del Comercio"
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(24, 80)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(60, 15)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Dir y Tel :"
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(24, 48)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 15)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "RUC :"
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(24, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(60, 15)
        Me.Label19.TabIndex = 7
        Me.Label19.Text = "Comercio :"
        '
        'txtDirTelComercio
        '
        Me.txtDirTelComercio.Location = New System.Drawing.Point(92, 76)
        Me.txtDirTelComercio.MaxLength = 40
        Me.txtDirTelComercio.Name = "txtDirTelComercio"
        Me.txtDirTelComercio.Size = New System.Drawing.Size(236, 20)
        Me.txtDirTelComercio.TabIndex = 2
        '
        'txtRucComercio
        '
        Me.txtRucComercio.Location = New System.Drawing.Point(92, 48)
        Me.txtRucComercio.MaxLength = 40
        Me.txtRucComercio.Name = "txtRucComercio"
        Me.txtRucComercio.Size = New System.Drawing.Size(236, 20)
        Me.txtRucComercio.TabIndex = 1
        '
        'txtNomComercio
        '
        Me.txtNomComercio.Location = New System.Drawing.Point(92, 20)
        Me.txtNomComercio.MaxLength = 40
        Me.txtNomComercio.Name = "txtNomComercio"
        Me.txtNomComercio.Size = New System.Drawing.Size(236, 20)
        Me.txtNomComercio.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdActualImpre)
        Me.GroupBox2.Location = New System.Drawing.Point(39, 351)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 56)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        '
        'cmdActualImpre
        '
        Me.cmdActualImpre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualImpre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdActualImpre.Location = New System.Drawing.Point(308, 20)
        Me.cmdActualImpre.Name = "cmdActualImpre"
        Me.cmdActualImpre.Size = New System.Drawing.Size(105, 30)
        Me.cmdActualImpre.TabIndex = 5
        Me.cmdActualImpre.Text = "Actualizar"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.fmImpresora)
        Me.GroupBox1.Controls.Add(Me.chkImpresion)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(39, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 216)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuración de la Impresión"
        '
        'fmImpresora
        '
        Me.fmImpresora.Controls.Add(Me.lblComm)
        Me.fmImpresora.Controls.Add(Me.lblImpWin)
        Me.fmImpresora.Controls.Add(Me.Label20)
        Me.fmImpresora.Controls.Add(Me.Label21)
        Me.fmImpresora.Controls.Add(Me.Label22)
        Me.fmImpresora.Controls.Add(Me.Label23)
        Me.fmImpresora.Controls.Add(Me.CboComm)
        Me.fmImpresora.Controls.Add(Me.CboImpWIN)
        Me.fmImpresora.Controls.Add(Me.cboCopias)
        Me.fmImpresora.Controls.Add(Me.cboModImpresora)
        Me.fmImpresora.Controls.Add(Me.cboImpresora)
        Me.fmImpresora.Controls.Add(Me.cboDestino)
        Me.fmImpresora.Location = New System.Drawing.Point(8, 52)
        Me.fmImpresora.Name = "fmImpresora"
        Me.fmImpresora.Size = New System.Drawing.Size(404, 156)
        Me.fmImpresora.TabIndex = 1
        Me.fmImpresora.TabStop = False
        '
        'lblComm
        '
        Me.lblComm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblComm.Location = New System.Drawing.Point(260, 24)
        Me.lblComm.Name = "lblComm"
        Me.lblComm.Size = New System.Drawing.Size(104, 15)
        Me.lblComm.TabIndex = 11
        Me.lblComm.Text = "Puerto Serial"
        '
        'lblImpWin
        '
        Me.lblImpWin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpWin.Location = New System.Drawing.Point(252, 84)
        Me.lblImpWin.Name = "lblImpWin"
        Me.lblImpWin.Size = New System.Drawing.Size(124, 15)
        Me.lblImpWin.TabIndex = 10
        Me.lblImpWin.Text = "Impresora Windows"
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(12, 116)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(60, 15)
        Me.Label20.TabIndex = 9
        Me.Label20.Text = "Copias :"
        '
        'Label21
        '
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(12, 80)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(64, 28)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "Modelo Impresora :"
        '
        'Label22
        '
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(12, 44)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 32)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "Tipo Impresora :"
        '
        'Label23
        '
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(12, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(60, 15)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Destino :"
        '
        'CboComm
        '
        Me.CboComm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboComm.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.CboComm.Location = New System.Drawing.Point(260, 50)
        Me.CboComm.Name = "CboComm"
        Me.CboComm.Size = New System.Drawing.Size(104, 21)
        Me.CboComm.TabIndex = 5
        '
        'CboImpWIN
        '
        Me.CboImpWIN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboImpWIN.Location = New System.Drawing.Point(164, 112)
        Me.CboImpWIN.Name = "CboImpWIN"
        Me.CboImpWIN.Size = New System.Drawing.Size(232, 21)
        Me.CboImpWIN.TabIndex = 4
        '
        'cboCopias
        '
        Me.cboCopias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCopias.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cboCopias.Location = New System.Drawing.Point(84, 112)
        Me.cboCopias.Name = "cboCopias"
        Me.cboCopias.Size = New System.Drawing.Size(72, 21)
        Me.cboCopias.TabIndex = 3
        '
        'cboModImpresora
        '
        Me.cboModImpresora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModImpresora.Items.AddRange(New Object() {"ESP un Rollo", "ESP dos Rollos", "ESP un Rollo Comprimido", "Estandar"})
        Me.cboModImpresora.Location = New System.Drawing.Point(84, 80)
        Me.cboModImpresora.Name = "cboModImpresora"
        Me.cboModImpresora.Size = New System.Drawing.Size(152, 21)
        Me.cboModImpresora.TabIndex = 2
        '
        'cboImpresora
        '
        Me.cboImpresora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboImpresora.Items.AddRange(New Object() {"Serial", "Paralela", "Windows"})
        Me.cboImpresora.Location = New System.Drawing.Point(84, 50)
        Me.cboImpresora.Name = "cboImpresora"
        Me.cboImpresora.Size = New System.Drawing.Size(152, 21)
        Me.cboImpresora.TabIndex = 1
        '
        'cboDestino
        '
        Me.cboDestino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDestino.Items.AddRange(New Object() {"Impresora"})
        Me.cboDestino.Location = New System.Drawing.Point(84, 20)
        Me.cboDestino.Name = "cboDestino"
        Me.cboDestino.Size = New System.Drawing.Size(152, 21)
        Me.cboDestino.TabIndex = 0
        '
        'chkImpresion
        '
        Me.chkImpresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImpresion.Location = New System.Drawing.Point(12, 16)
        Me.chkImpresion.Name = "chkImpresion"
        Me.chkImpresion.Size = New System.Drawing.Size(152, 28)
        Me.chkImpresion.TabIndex = 0
        Me.chkImpresion.Text = "Imprime Tarjeta"
        '
        'pnlConfig
        '
        Me.pnlConfig.Controls.Add(Me.fmConf2)
        Me.pnlConfig.Controls.Add(Me.fmConf1)
        Me.pnlConfig.Location = New System.Drawing.Point(48, 2)
        Me.pnlConfig.Name = "pnlConfig"
        Me.pnlConfig.Size = New System.Drawing.Size(478, 447)
        Me.pnlConfig.TabIndex = 13
        Me.pnlConfig.Visible = False
        '
        'fmConf2
        '
        Me.fmConf2.Controls.Add(Me.Label13)
        Me.fmConf2.Controls.Add(Me.Label14)
        Me.fmConf2.Controls.Add(Me.Label16)
        Me.fmConf2.Controls.Add(Me.txtDeposito)
        Me.fmConf2.Controls.Add(Me.txtCaja)
        Me.fmConf2.Controls.Add(Me.txtEmpresa)
        Me.fmConf2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.fmConf2.Location = New System.Drawing.Point(39, 322)
        Me.fmConf2.Name = "fmConf2"
        Me.fmConf2.Size = New System.Drawing.Size(425, 85)
        Me.fmConf2.TabIndex = 6
        Me.fmConf2.TabStop = False
        Me.fmConf2.Text = "Información de la Caja"
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(208, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 16)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Local"
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(116, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 16)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Caja"
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(12, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(84, 16)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Empresa"
        '
        'txtDeposito
        '
        Me.txtDeposito.Location = New System.Drawing.Point(208, 44)
        Me.txtDeposito.MaxLength = 6
        Me.txtDeposito.Name = "txtDeposito"
        Me.txtDeposito.Size = New System.Drawing.Size(83, 20)
        Me.txtDeposito.TabIndex = 2
        Me.txtDeposito.Text = "000001"
        '
        'txtCaja
        '
        Me.txtCaja.Location = New System.Drawing.Point(116, 44)
        Me.txtCaja.MaxLength = 3
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Size = New System.Drawing.Size(83, 20)
        Me.txtCaja.TabIndex = 1
        Me.txtCaja.Text = "001"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Location = New System.Drawing.Point(12, 44)
        Me.txtEmpresa.MaxLength = 6
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(96, 20)
        Me.txtEmpresa.TabIndex = 0
        Me.txtEmpresa.Text = "LORROBEX"
        '
        'fmConf1
        '
        Me.fmConf1.Controls.Add(Me.fmTransP)
        Me.fmConf1.Controls.Add(Me.cmdActualizar)
        Me.fmConf1.Controls.Add(Me.GroupBox3)
        Me.fmConf1.Controls.Add(Me.fmConexionIp)
        Me.fmConf1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.fmConf1.Location = New System.Drawing.Point(39, 15)
        Me.fmConf1.Name = "fmConf1"
        Me.fmConf1.Size = New System.Drawing.Size(425, 300)
        Me.fmConf1.TabIndex = 5
        Me.fmConf1.TabStop = False
        Me.fmConf1.Text = "Datos de Servidor Crédito"
        '
        'fmTransP
        '
        Me.fmTransP.Controls.Add(Me.cmbMoneda)
        Me.fmTransP.Controls.Add(Me.Label15)
        Me.fmTransP.Location = New System.Drawing.Point(10, 190)
        Me.fmTransP.Name = "fmTransP"
        Me.fmTransP.Size = New System.Drawing.Size(245, 50)
        Me.fmTransP.TabIndex = 5
        Me.fmTransP.TabStop = False
        Me.fmTransP.Text = "Transacciones Permitidas"
        '
        'cmbMoneda
        '
        Me.cmbMoneda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMoneda.Items.AddRange(New Object() {"Pesos", "Dolares", "Ambas"})
        Me.cmbMoneda.Location = New System.Drawing.Point(65, 20)
        Me.cmbMoneda.Name = "cmbMoneda"
        Me.cmbMoneda.Size = New System.Drawing.Size(104, 21)
        Me.cmbMoneda.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(10, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 15)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Moneda :"
        '
        'cmdActualizar
        '
        Me.cmdActualizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualizar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdActualizar.Location = New System.Drawing.Point(300, 190)
        Me.cmdActualizar.Name = "cmdActualizar"
        Me.cmdActualizar.Size = New System.Drawing.Size(105, 30)
        Me.cmdActualizar.TabIndex = 4
        Me.cmdActualizar.Text = "Actualizar"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdConfUDL)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtRutaUDL)
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(10, 90)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(405, 95)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Conexión a Base Datos"
        '
        'cmdConfUDL
        '
        Me.cmdConfUDL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfUDL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfUDL.Location = New System.Drawing.Point(305, 55)
        Me.cmdConfUDL.Name = "cmdConfUDL"
        Me.cmdConfUDL.Size = New System.Drawing.Size(90, 30)
        Me.cmdConfUDL.TabIndex = 3
        Me.cmdConfUDL.Text = "Configurar"
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(10, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 15)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Ruta :"
        '
        'txtRutaUDL
        '
        Me.txtRutaUDL.Location = New System.Drawing.Point(65, 25)
        Me.txtRutaUDL.MaxLength = 100
        Me.txtRutaUDL.Name = "txtRutaUDL"
        Me.txtRutaUDL.Size = New System.Drawing.Size(330, 20)
        Me.txtRutaUDL.TabIndex = 1
        Me.txtRutaUDL.Text = "LORROBEX"
        '
        'fmConexionIp
        '
        Me.fmConexionIp.Controls.Add(Me.txtDireccionIP)
        Me.fmConexionIp.Controls.Add(Me.Label12)
        Me.fmConexionIp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.fmConexionIp.Location = New System.Drawing.Point(10, 20)
        Me.fmConexionIp.Name = "fmConexionIp"
        Me.fmConexionIp.Size = New System.Drawing.Size(405, 65)
        Me.fmConexionIp.TabIndex = 0
        Me.fmConexionIp.TabStop = False
        Me.fmConexionIp.Text = "Conexión Puerto IP"
        '
        'txtDireccionIP
        '
        Me.txtDireccionIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtDireccionIP.Location = New System.Drawing.Point(65, 25)
        Me.txtDireccionIP.MaxLength = 30
        Me.txtDireccionIP.Name = "txtDireccionIP"
        Me.txtDireccionIP.Size = New System.Drawing.Size(200, 22)
        Me.txtDireccionIP.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(15, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 15)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Ip :"
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'Timer2
        '
        Me.Timer2.Interval = 50
        '
        'PictureBox1
        '
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(7, 216)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.ErrorImage = Nothing
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.InitialImage = Nothing
        Me.PictureBox2.Location = New System.Drawing.Point(7, 277)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 14
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.ErrorImage = Nothing
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.InitialImage = Nothing
        Me.PictureBox3.Location = New System.Drawing.Point(7, 341)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 15
        Me.PictureBox3.TabStop = False
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 17.25!, System.Drawing.FontStyle.Bold)
        Me.TextBox2.Location = New System.Drawing.Point(79, 26)
        Me.TextBox2.MaxLength = 20
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(175, 34)
        Me.TextBox2.TabIndex = 17
        Me.TextBox2.Text = "10.23"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.TextBox3.Location = New System.Drawing.Point(55, 45)
        Me.TextBox3.MaxLength = 20
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(30, 24)
        Me.TextBox3.TabIndex = 17
        Me.TextBox3.Text = "150"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmPruebaTAP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 454)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.pnlEstado)
        Me.Controls.Add(Me.pnlTaPunto)
        Me.Controls.Add(Me.pnlConfig)
        Me.Controls.Add(Me.pnlImpresion)
        Me.Name = "frmPruebaTAP"
        Me.Opacity = 0.1
        Me.Text = "Form1"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlEstado.ResumeLayout(False)
        Me.pnlTaPunto.ResumeLayout(False)
        Me.gpbTarjeta.ResumeLayout(False)
        Me.gpbDTarjeta.ResumeLayout(False)
        Me.gpbDTarjeta.PerformLayout()
        Me.gpbMonto.ResumeLayout(False)
        Me.gpbMonto.PerformLayout()
        Me.gpbITransaccion.ResumeLayout(False)
        Me.gpbITransaccion.PerformLayout()
        Me.gpbDEmpresa.ResumeLayout(False)
        Me.gpbOperacion.ResumeLayout(False)
        Me.gpbICierre.ResumeLayout(False)
        Me.gpbCierre.ResumeLayout(False)
        Me.gpbDCierre.ResumeLayout(False)
        Me.pnlImpresion.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.fmImpresora.ResumeLayout(False)
        Me.pnlConfig.ResumeLayout(False)
        Me.fmConf2.ResumeLayout(False)
        Me.fmConf2.PerformLayout()
        Me.fmConf1.ResumeLayout(False)
        Me.fmTransP.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.fmConexionIp.ResumeLayout(False)
        Me.fmConexionIp.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlEstado As System.Windows.Forms.Panel
    Friend WithEvents lblConexion As System.Windows.Forms.Label
    Friend WithEvents lblReImpresion As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnTaPunto As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnConfig As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTaPunto As System.Windows.Forms.Panel
    Friend WithEvents gpbTarjeta As System.Windows.Forms.GroupBox
    Friend WithEvents gpbMonto As System.Windows.Forms.GroupBox
    Friend WithEvents lblSimbolo As System.Windows.Forms.Label
    Friend WithEvents optDolares As System.Windows.Forms.RadioButton
    Friend WithEvents optPesos As System.Windows.Forms.RadioButton
    Friend WithEvents gpbITransaccion As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTarjetaTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblNroDocOrg As System.Windows.Forms.Label
    Friend WithEvents lblNroDocumento As System.Windows.Forms.Label
    Friend WithEvents lblCuotas As System.Windows.Forms.Label
    Friend WithEvents lblPlan As System.Windows.Forms.Label
    Friend WithEvents txtDocDGI As System.Windows.Forms.TextBox
    Friend WithEvents txtNroDocOrg As System.Windows.Forms.TextBox
    Friend WithEvents gpbDEmpresa As System.Windows.Forms.GroupBox
    Friend WithEvents lblCaja As System.Windows.Forms.Label
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Public WithEvents cmdProcesar As System.Windows.Forms.Button
    Friend WithEvents cmdNueva As System.Windows.Forms.Button
    Friend WithEvents gpbOperacion As System.Windows.Forms.GroupBox
    Friend WithEvents optCierre As System.Windows.Forms.RadioButton
    Friend WithEvents optConsulta As System.Windows.Forms.RadioButton
    Friend WithEvents optDevolucion As System.Windows.Forms.RadioButton
    Friend WithEvents optCompra As System.Windows.Forms.RadioButton
    Friend WithEvents gpbICierre As System.Windows.Forms.GroupBox
    Friend WithEvents lblICierre As System.Windows.Forms.Label
    Friend WithEvents lblITarjeta As System.Windows.Forms.Label
    Friend WithEvents gpbCierre As System.Windows.Forms.GroupBox
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents gpbDCierre As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbTarjeta As System.Windows.Forms.ComboBox
    Friend WithEvents pnlImpresion As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtDirTelComercio As System.Windows.Forms.TextBox
    Friend WithEvents txtRucComercio As System.Windows.Forms.TextBox
    Friend WithEvents txtNomComercio As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdActualImpre As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents fmImpresora As System.Windows.Forms.GroupBox
    Friend WithEvents lblComm As System.Windows.Forms.Label
    Friend WithEvents lblImpWin As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CboComm As System.Windows.Forms.ComboBox
    Friend WithEvents CboImpWIN As System.Windows.Forms.ComboBox
    Friend WithEvents cboCopias As System.Windows.Forms.ComboBox
    Friend WithEvents cboModImpresora As System.Windows.Forms.ComboBox
    Friend WithEvents cboImpresora As System.Windows.Forms.ComboBox
    Friend WithEvents cboDestino As System.Windows.Forms.ComboBox
    Friend WithEvents chkImpresion As System.Windows.Forms.CheckBox
    Friend WithEvents pnlConfig As System.Windows.Forms.Panel
    Friend WithEvents fmConf2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtDeposito As System.Windows.Forms.TextBox
    Friend WithEvents txtCaja As System.Windows.Forms.TextBox
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents fmConf1 As System.Windows.Forms.GroupBox
    Friend WithEvents fmTransP As System.Windows.Forms.GroupBox
    Friend WithEvents cmbMoneda As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmdActualizar As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdConfUDL As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRutaUDL As System.Windows.Forms.TextBox
    Friend WithEvents fmConexionIp As System.Windows.Forms.GroupBox
    Friend WithEvents txtDireccionIP As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents gpbDTarjeta As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTitular As System.Windows.Forms.Label
    Friend WithEvents txtTitular As System.Windows.Forms.TextBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents txtNroTarjeta As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCVC As System.Windows.Forms.TextBox
    Friend WithEvents txtVencimiento As System.Windows.Forms.TextBox
    Friend WithEvents txtControl As System.Windows.Forms.TextBox
    Friend WithEvents txtMonto As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCuotas As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox

End Class
