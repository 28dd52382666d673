Partial Class frmTAPunto
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTAPunto))
        Me.TabTAP = New System.Windows.Forms.TabControl
        Me.tbTAPunto = New System.Windows.Forms.TabPage
        Me.gpbTarjeta = New System.Windows.Forms.GroupBox
        Me.gpbMonto = New System.Windows.Forms.GroupBox
        Me.txtMonto = New Nad2010WinControl.NadTextoNumero(Me.components)
        Me.lblSimbolo = New System.Windows.Forms.Label
        Me.optDolares = New System.Windows.Forms.RadioButton
        Me.optPesos = New System.Windows.Forms.RadioButton
        Me.gpbDEmpresa = New System.Windows.Forms.GroupBox
        Me.lblCaja = New System.Windows.Forms.Label
        Me.lblEmpresa = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdProcesar = New System.Windows.Forms.Button
        Me.cmdNueva = New System.Windows.Forms.Button
        Me.gpbOperacion = New System.Windows.Forms.GroupBox
        Me.optDevAcreditar = New System.Windows.Forms.RadioButton
        Me.optAcreditar = New System.Windows.Forms.RadioButton
        Me.optCanjePto = New System.Windows.Forms.RadioButton
        Me.optCierre = New System.Windows.Forms.RadioButton
        Me.optConsulta = New System.Windows.Forms.RadioButton
        Me.optDevCanjePto = New System.Windows.Forms.RadioButton
        Me.gpbCierre = New System.Windows.Forms.GroupBox
        Me.lblFecha = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.gpbDTarjeta = New System.Windows.Forms.GroupBox
        Me.txtCI = New Nad2010WinControl.NadTextoNumero(Me.components)
        Me.txtCVC = New Nad2010WinControl.NadTextoNumero(Me.components)
        Me.txtVencimiento = New Nad2010WinControl.NadTextoNumero(Me.components)
        Me.txtControl = New Nad2010WinControl.NadTextoNumero(Me.components)
        Me.txtNroTarjeta = New Nad2010WinControl.NadTextoNumero(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTitular = New System.Windows.Forms.Label
        Me.txtTitular = New System.Windows.Forms.TextBox
        Me.gpbDCierre = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbTarjeta = New System.Windows.Forms.ComboBox
        Me.gpbITransaccion = New System.Windows.Forms.GroupBox
        Me.txtNroFactura = New System.Windows.Forms.TextBox
        Me.lblNroFac = New System.Windows.Forms.Label
        Me.txtDocOrg = New System.Windows.Forms.TextBox
        Me.cmbFormaDePago = New System.Windows.Forms.ComboBox
        Me.lblFormaPago = New System.Windows.Forms.Label
        Me.lblNroDocOrg = New System.Windows.Forms.Label
        Me.lblCiUsu = New System.Windows.Forms.Label
        Me.txtCiUsu = New System.Windows.Forms.TextBox
        Me.gpbICierre = New System.Windows.Forms.GroupBox
        Me.lblICierre = New System.Windows.Forms.Label
        Me.lblITarjeta = New System.Windows.Forms.Label
        Me.tbConfig = New System.Windows.Forms.TabPage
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
        Me.tbImpresion = New System.Windows.Forms.TabPage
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
        Me.lblReImpresion = New System.Windows.Forms.Label
        Me.lblConexion = New System.Windows.Forms.Label
        Me.TabTAP.SuspendLayout()
        Me.tbTAPunto.SuspendLayout()
        Me.gpbTarjeta.SuspendLayout()
        Me.gpbMonto.SuspendLayout()
        Me.gpbDEmpresa.SuspendLayout()
        Me.gpbOperacion.SuspendLayout()
        Me.gpbCierre.SuspendLayout()
        Me.gpbDTarjeta.SuspendLayout()
        Me.gpbDCierre.SuspendLayout()
        Me.gpbITransaccion.SuspendLayout()
        Me.gpbICierre.SuspendLayout()
        Me.tbConfig.SuspendLayout()
        Me.fmConf2.SuspendLayout()
        Me.fmConf1.SuspendLayout()
        Me.fmTransP.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.fmConexionIp.SuspendLayout()
        Me.tbImpresion.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.fmImpresora.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabTAP
        '
        Me.TabTAP.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabTAP.Controls.Add(Me.tbTAPunto)
        Me.TabTAP.Controls.Add(Me.tbConfig)
        Me.TabTAP.Controls.Add(Me.tbImpresion)
        Me.TabTAP.Location = New System.Drawing.Point(1, 1)
        Me.TabTAP.Name = "TabTAP"
        Me.TabTAP.SelectedIndex = 0
        Me.TabTAP.Size = New System.Drawing.Size(448, 468)
        Me.TabTAP.TabIndex = 0
        '
        'tbTAPunto
        '
        Me.tbTAPunto.Controls.Add(Me.gpbTarjeta)
        Me.tbTAPunto.Location = New System.Drawing.Point(4, 4)
        Me.tbTAPunto.Name = "tbTAPunto"
        Me.tbTAPunto.Padding = New System.Windows.Forms.Padding(3)
        Me.tbTAPunto.Size = New System.Drawing.Size(440, 442)
        Me.tbTAPunto.TabIndex = 0
        Me.tbTAPunto.Text = "TA-Punto"
        Me.tbTAPunto.UseVisualStyleBackColor = True
        '
        'gpbTarjeta
        '
        Me.gpbTarjeta.Controls.Add(Me.gpbMonto)
        Me.gpbTarjeta.Controls.Add(Me.gpbDEmpresa)
        Me.gpbTarjeta.Controls.Add(Me.cmdCancelar)
        Me.gpbTarjeta.Controls.Add(Me.cmdProcesar)
        Me.gpbTarjeta.Controls.Add(Me.cmdNueva)
        Me.gpbTarjeta.Controls.Add(Me.gpbOperacion)
        Me.gpbTarjeta.Controls.Add(Me.gpbCierre)
        Me.gpbTarjeta.Controls.Add(Me.gpbDTarjeta)
        Me.gpbTarjeta.Controls.Add(Me.gpbDCierre)
        Me.gpbTarjeta.Controls.Add(Me.gpbITransaccion)
        Me.gpbTarjeta.Controls.Add(Me.gpbICierre)
        Me.gpbTarjeta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gpbTarjeta.Location = New System.Drawing.Point(4, 3)
        Me.gpbTarjeta.Name = "gpbTarjeta"
        Me.gpbTarjeta.Size = New System.Drawing.Size(430, 432)
        Me.gpbTarjeta.TabIndex = 0
        Me.gpbTarjeta.TabStop = False
        '
        'gpbMonto
        '
        Me.gpbMonto.Controls.Add(Me.txtMonto)
        Me.gpbMonto.Controls.Add(Me.lblSimbolo)
        Me.gpbMonto.Controls.Add(Me.optDolares)
        Me.gpbMonto.Controls.Add(Me.optPesos)
        Me.gpbMonto.Location = New System.Drawing.Point(150, 15)
        Me.gpbMonto.Name = "gpbMonto"
        Me.gpbMonto.Size = New System.Drawing.Size(270, 131)
        Me.gpbMonto.TabIndex = 1
        Me.gpbMonto.TabStop = False
        Me.gpbMonto.Text = " Monto de la Transaccion "
        '
        'txtMonto
        '
        Me.txtMonto.Font = New System.Drawing.Font("Microsoft Sans Serif", 17.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMonto.Location = New System.Drawing.Point(81, 35)
        Me.txtMonto.MaxLength = 12
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.ProximoControl = False
        Me.txtMonto.SeparadorMiles = True
        Me.txtMonto.Size = New System.Drawing.Size(175, 34)
        Me.txtMonto.TabIndex = 1
        Me.txtMonto.Text = "0.00"
        Me.txtMonto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMonto.TipoNumero = Nad2010WinControl.NadTextoNumero.eTipoNumero.SinSigno
        '
        'lblSimbolo
        '
        Me.lblSimbolo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSimbolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimbolo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSimbolo.Location = New System.Drawing.Point(16, 40)
        Me.lblSimbolo.Name = "lblSimbolo"
        Me.lblSimbolo.Size = New System.Drawing.Size(75, 30)
        Me.lblSimbolo.TabIndex = 7
        Me.lblSimbolo.Text = "$u"
        '
        'optDolares
        '
        Me.optDolares.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optDolares.Location = New System.Drawing.Point(176, 80)
        Me.optDolares.Name = "optDolares"
        Me.optDolares.Size = New System.Drawing.Size(80, 20)
        Me.optDolares.TabIndex = 3
        Me.optDolares.Text = " Dolares"
        '
        'optPesos
        '
        Me.optPesos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.optPesos.Checked = True
        Me.optPesos.Location = New System.Drawing.Point(81, 80)
        Me.optPesos.Name = "optPesos"
        Me.optPesos.Size = New System.Drawing.Size(65, 20)
        Me.optPesos.TabIndex = 2
        Me.optPesos.TabStop = True
        Me.optPesos.Text = " Pesos"
        '
        'gpbDEmpresa
        '
        Me.gpbDEmpresa.Controls.Add(Me.lblCaja)
        Me.gpbDEmpresa.Controls.Add(Me.lblEmpresa)
        Me.gpbDEmpresa.Controls.Add(Me.Label11)
        Me.gpbDEmpresa.Controls.Add(Me.Label10)
        Me.gpbDEmpresa.Location = New System.Drawing.Point(181, 275)
        Me.gpbDEmpresa.Name = "gpbDEmpresa"
        Me.gpbDEmpresa.Size = New System.Drawing.Size(240, 75)
        Me.gpbDEmpresa.TabIndex = 8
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
        '
        'lblEmpresa
        '
        Me.lblEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Location = New System.Drawing.Point(100, 20)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(95, 20)
        Me.lblEmpresa.TabIndex = 15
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
        Me.cmdCancelar.Location = New System.Drawing.Point(345, 378)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(75, 30)
        Me.cmdCancelar.TabIndex = 9
        Me.cmdCancelar.Text = "&Salir"
        '
        'cmdProcesar
        '
        Me.cmdProcesar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdProcesar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProcesar.Location = New System.Drawing.Point(260, 378)
        Me.cmdProcesar.Name = "cmdProcesar"
        Me.cmdProcesar.Size = New System.Drawing.Size(80, 30)
        Me.cmdProcesar.TabIndex = 6
        Me.cmdProcesar.Text = "&Autorizar"
        '
        'cmdNueva
        '
        Me.cmdNueva.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNueva.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNueva.Location = New System.Drawing.Point(180, 378)
        Me.cmdNueva.Name = "cmdNueva"
        Me.cmdNueva.Size = New System.Drawing.Size(75, 30)
        Me.cmdNueva.TabIndex = 8
        Me.cmdNueva.Text = "&Nueva"
        '
        'gpbOperacion
        '
        Me.gpbOperacion.Controls.Add(Me.optDevAcreditar)
        Me.gpbOperacion.Controls.Add(Me.optAcreditar)
        Me.gpbOperacion.Controls.Add(Me.optCanjePto)
        Me.gpbOperacion.Controls.Add(Me.optCierre)
        Me.gpbOperacion.Controls.Add(Me.optConsulta)
        Me.gpbOperacion.Controls.Add(Me.optDevCanjePto)
        Me.gpbOperacion.Location = New System.Drawing.Point(10, 15)
        Me.gpbOperacion.Name = "gpbOperacion"
        Me.gpbOperacion.Size = New System.Drawing.Size(135, 131)
        Me.gpbOperacion.TabIndex = 0
        Me.gpbOperacion.TabStop = False
        Me.gpbOperacion.Text = " Tipo de Operacion "
        '
        'optDevAcreditar
        '
        Me.optDevAcreditar.Location = New System.Drawing.Point(10, 52)
        Me.optDevAcreditar.Name = "optDevAcreditar"
        Me.optDevAcreditar.Size = New System.Drawing.Size(110, 20)
        Me.optDevAcreditar.TabIndex = 9
        Me.optDevAcreditar.Text = "Dev. Acreditar"
        '
        'optAcreditar
        '
        Me.optAcreditar.Location = New System.Drawing.Point(10, 35)
        Me.optAcreditar.Name = "optAcreditar"
        Me.optAcreditar.Size = New System.Drawing.Size(110, 20)
        Me.optAcreditar.TabIndex = 8
        Me.optAcreditar.Text = "Acreditar"
        '
        'optCanjePto
        '
        Me.optCanjePto.Location = New System.Drawing.Point(10, 69)
        Me.optCanjePto.Name = "optCanjePto"
        Me.optCanjePto.Size = New System.Drawing.Size(110, 20)
        Me.optCanjePto.TabIndex = 4
        Me.optCanjePto.Text = "Canje Puntos"
        '
        'optCierre
        '
        Me.optCierre.Location = New System.Drawing.Point(10, 105)
        Me.optCierre.Name = "optCierre"
        Me.optCierre.Size = New System.Drawing.Size(110, 20)
        Me.optCierre.TabIndex = 7
        Me.optCierre.Text = "Cierre de Lote"
        '
        'optConsulta
        '
        Me.optConsulta.Checked = True
        Me.optConsulta.Location = New System.Drawing.Point(10, 18)
        Me.optConsulta.Name = "optConsulta"
        Me.optConsulta.Size = New System.Drawing.Size(110, 20)
        Me.optConsulta.TabIndex = 6
        Me.optConsulta.TabStop = True
        Me.optConsulta.Text = "Consulta Tarjeta"
        '
        'optDevCanjePto
        '
        Me.optDevCanjePto.Location = New System.Drawing.Point(10, 87)
        Me.optDevCanjePto.Name = "optDevCanjePto"
        Me.optDevCanjePto.Size = New System.Drawing.Size(119, 20)
        Me.optDevCanjePto.TabIndex = 5
        Me.optDevCanjePto.Text = "Dev. Canje Punto"
        '
        'gpbCierre
        '
        Me.gpbCierre.Controls.Add(Me.lblFecha)
        Me.gpbCierre.Controls.Add(Me.Label7)
        Me.gpbCierre.Location = New System.Drawing.Point(160, 35)
        Me.gpbCierre.Name = "gpbCierre"
        Me.gpbCierre.Size = New System.Drawing.Size(270, 131)
        Me.gpbCierre.TabIndex = 15
        Me.gpbCierre.TabStop = False
        Me.gpbCierre.Text = "Fecha de Cierre de Caja"
        Me.gpbCierre.Visible = False
        '
        'lblFecha
        '
        Me.lblFecha.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFecha.Location = New System.Drawing.Point(114, 52)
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
        Me.Label7.Location = New System.Drawing.Point(19, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 35)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Fecha :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gpbDTarjeta
        '
        Me.gpbDTarjeta.Controls.Add(Me.txtCI)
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
        Me.gpbDTarjeta.Location = New System.Drawing.Point(10, 155)
        Me.gpbDTarjeta.Name = "gpbDTarjeta"
        Me.gpbDTarjeta.Size = New System.Drawing.Size(410, 120)
        Me.gpbDTarjeta.TabIndex = 2
        Me.gpbDTarjeta.TabStop = False
        Me.gpbDTarjeta.Text = " Datos de la Tarjeta "
        '
        'txtCI
        '
        Me.txtCI.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCI.Location = New System.Drawing.Point(300, 85)
        Me.txtCI.MaxLength = 12
        Me.txtCI.Name = "txtCI"
        Me.txtCI.ProximoControl = False
        Me.txtCI.SeparadorMiles = False
        Me.txtCI.Size = New System.Drawing.Size(100, 24)
        Me.txtCI.TabIndex = 6
        Me.txtCI.TipoNumero = Nad2010WinControl.NadTextoNumero.eTipoNumero.Natural
        '
        'txtCVC
        '
        Me.txtCVC.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCVC.Location = New System.Drawing.Point(200, 85)
        Me.txtCVC.MaxLength = 4
        Me.txtCVC.Name = "txtCVC"
        Me.txtCVC.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCVC.ProximoControl = False
        Me.txtCVC.SeparadorMiles = False
        Me.txtCVC.Size = New System.Drawing.Size(60, 24)
        Me.txtCVC.TabIndex = 5
        Me.txtCVC.TipoNumero = Nad2010WinControl.NadTextoNumero.eTipoNumero.Natural
        '
        'txtVencimiento
        '
        Me.txtVencimiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVencimiento.Location = New System.Drawing.Point(90, 85)
        Me.txtVencimiento.MaxLength = 4
        Me.txtVencimiento.Name = "txtVencimiento"
        Me.txtVencimiento.ProximoControl = False
        Me.txtVencimiento.SeparadorMiles = False
        Me.txtVencimiento.Size = New System.Drawing.Size(60, 24)
        Me.txtVencimiento.TabIndex = 4
        Me.txtVencimiento.TipoNumero = Nad2010WinControl.NadTextoNumero.eTipoNumero.Natural
        '
        'txtControl
        '
        Me.txtControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtControl.Location = New System.Drawing.Point(340, 55)
        Me.txtControl.MaxLength = 4
        Me.txtControl.Name = "txtControl"
        Me.txtControl.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtControl.ProximoControl = False
        Me.txtControl.SeparadorMiles = False
        Me.txtControl.Size = New System.Drawing.Size(60, 24)
        Me.txtControl.TabIndex = 3
        Me.txtControl.TipoNumero = Nad2010WinControl.NadTextoNumero.eTipoNumero.Natural
        '
        'txtNroTarjeta
        '
        Me.txtNroTarjeta.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNroTarjeta.Location = New System.Drawing.Point(90, 55)
        Me.txtNroTarjeta.MaxLength = 20
        Me.txtNroTarjeta.Name = "txtNroTarjeta"
        Me.txtNroTarjeta.ProximoControl = False
        Me.txtNroTarjeta.SeparadorMiles = False
        Me.txtNroTarjeta.Size = New System.Drawing.Size(195, 24)
        Me.txtNroTarjeta.TabIndex = 2
        Me.txtNroTarjeta.TipoNumero = Nad2010WinControl.NadTextoNumero.eTipoNumero.Natural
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
        '
        'gpbDCierre
        '
        Me.gpbDCierre.Controls.Add(Me.Label6)
        Me.gpbDCierre.Controls.Add(Me.cmbTarjeta)
        Me.gpbDCierre.Location = New System.Drawing.Point(10, 152)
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
        'gpbITransaccion
        '
        Me.gpbITransaccion.Controls.Add(Me.txtNroFactura)
        Me.gpbITransaccion.Controls.Add(Me.lblNroFac)
        Me.gpbITransaccion.Controls.Add(Me.txtDocOrg)
        Me.gpbITransaccion.Controls.Add(Me.cmbFormaDePago)
        Me.gpbITransaccion.Controls.Add(Me.lblFormaPago)
        Me.gpbITransaccion.Controls.Add(Me.lblNroDocOrg)
        Me.gpbITransaccion.Controls.Add(Me.lblCiUsu)
        Me.gpbITransaccion.Controls.Add(Me.txtCiUsu)
        Me.gpbITransaccion.Location = New System.Drawing.Point(10, 279)
        Me.gpbITransaccion.Name = "gpbITransaccion"
        Me.gpbITransaccion.Size = New System.Drawing.Size(165, 142)
        Me.gpbITransaccion.TabIndex = 3
        Me.gpbITransaccion.TabStop = False
        Me.gpbITransaccion.Text = " Datos de la Transaccion "
        '
        'txtNroFactura
        '
        Me.txtNroFactura.Enabled = False
        Me.txtNroFactura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNroFactura.Location = New System.Drawing.Point(65, 49)
        Me.txtNroFactura.MaxLength = 12
        Me.txtNroFactura.Name = "txtNroFactura"
        Me.txtNroFactura.Size = New System.Drawing.Size(95, 24)
        Me.txtNroFactura.TabIndex = 3
        '
        'lblNroFac
        '
        Me.lblNroFac.Location = New System.Drawing.Point(4, 54)
        Me.lblNroFac.Name = "lblNroFac"
        Me.lblNroFac.Size = New System.Drawing.Size(77, 14)
        Me.lblNroFac.TabIndex = 2
        Me.lblNroFac.Text = "Nro Factura"
        '
        'txtDocOrg
        '
        Me.txtDocOrg.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocOrg.Location = New System.Drawing.Point(65, 109)
        Me.txtDocOrg.MaxLength = 12
        Me.txtDocOrg.Name = "txtDocOrg"
        Me.txtDocOrg.Size = New System.Drawing.Size(95, 24)
        Me.txtDocOrg.TabIndex = 12
        '
        'cmbFormaDePago
        '
        Me.cmbFormaDePago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormaDePago.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFormaDePago.Items.AddRange(New Object() {"00-Contado", "01-Crédito"})
        Me.cmbFormaDePago.Location = New System.Drawing.Point(65, 20)
        Me.cmbFormaDePago.Name = "cmbFormaDePago"
        Me.cmbFormaDePago.Size = New System.Drawing.Size(95, 23)
        Me.cmbFormaDePago.TabIndex = 0
        '
        'lblFormaPago
        '
        Me.lblFormaPago.Location = New System.Drawing.Point(5, 25)
        Me.lblFormaPago.Name = "lblFormaPago"
        Me.lblFormaPago.Size = New System.Drawing.Size(55, 15)
        Me.lblFormaPago.TabIndex = 1
        Me.lblFormaPago.Text = "F. Pago "
        '
        'lblNroDocOrg
        '
        Me.lblNroDocOrg.Location = New System.Drawing.Point(5, 112)
        Me.lblNroDocOrg.Name = "lblNroDocOrg"
        Me.lblNroDocOrg.Size = New System.Drawing.Size(62, 21)
        Me.lblNroDocOrg.TabIndex = 15
        Me.lblNroDocOrg.Text = "Doc. Org. "
        '
        'lblCiUsu
        '
        Me.lblCiUsu.Location = New System.Drawing.Point(5, 84)
        Me.lblCiUsu.Name = "lblCiUsu"
        Me.lblCiUsu.Size = New System.Drawing.Size(55, 15)
        Me.lblCiUsu.TabIndex = 14
        Me.lblCiUsu.Text = "C.I. Usu. "
        '
        'txtCiUsu
        '
        Me.txtCiUsu.Enabled = False
        Me.txtCiUsu.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCiUsu.Location = New System.Drawing.Point(65, 79)
        Me.txtCiUsu.MaxLength = 9
        Me.txtCiUsu.Name = "txtCiUsu"
        Me.txtCiUsu.Size = New System.Drawing.Size(95, 24)
        Me.txtCiUsu.TabIndex = 11
        '
        'gpbICierre
        '
        Me.gpbICierre.Controls.Add(Me.lblICierre)
        Me.gpbICierre.Controls.Add(Me.lblITarjeta)
        Me.gpbICierre.Location = New System.Drawing.Point(10, 279)
        Me.gpbICierre.Name = "gpbICierre"
        Me.gpbICierre.Size = New System.Drawing.Size(165, 142)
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
        Me.lblICierre.Size = New System.Drawing.Size(155, 91)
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
        'tbConfig
        '
        Me.tbConfig.Controls.Add(Me.fmConf2)
        Me.tbConfig.Controls.Add(Me.fmConf1)
        Me.tbConfig.Location = New System.Drawing.Point(4, 4)
        Me.tbConfig.Name = "tbConfig"
        Me.tbConfig.Padding = New System.Windows.Forms.Padding(3)
        Me.tbConfig.Size = New System.Drawing.Size(440, 442)
        Me.tbConfig.TabIndex = 1
        Me.tbConfig.Text = "Configuracion"
        Me.tbConfig.UseVisualStyleBackColor = True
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
        Me.fmConf2.Location = New System.Drawing.Point(12, 327)
        Me.fmConf2.Name = "fmConf2"
        Me.fmConf2.Size = New System.Drawing.Size(425, 85)
        Me.fmConf2.TabIndex = 4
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
        '
        'txtCaja
        '
        Me.txtCaja.Location = New System.Drawing.Point(116, 44)
        Me.txtCaja.MaxLength = 3
        Me.txtCaja.Name = "txtCaja"
        Me.txtCaja.Size = New System.Drawing.Size(83, 20)
        Me.txtCaja.TabIndex = 1
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Location = New System.Drawing.Point(12, 44)
        Me.txtEmpresa.MaxLength = 6
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(96, 20)
        Me.txtEmpresa.TabIndex = 0
        '
        'fmConf1
        '
        Me.fmConf1.Controls.Add(Me.fmTransP)
        Me.fmConf1.Controls.Add(Me.cmdActualizar)
        Me.fmConf1.Controls.Add(Me.GroupBox3)
        Me.fmConf1.Controls.Add(Me.fmConexionIp)
        Me.fmConf1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.fmConf1.Location = New System.Drawing.Point(12, 21)
        Me.fmConf1.Name = "fmConf1"
        Me.fmConf1.Size = New System.Drawing.Size(425, 300)
        Me.fmConf1.TabIndex = 1
        Me.fmConf1.TabStop = False
        Me.fmConf1.Text = "Datos de Servidor Crédito"
        '
        'fmTransP
        '
        Me.fmTransP.Controls.Add(Me.cmbMoneda)
        Me.fmTransP.Controls.Add(Me.Label15)
        Me.fmTransP.ForeColor = System.Drawing.Color.Black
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
        Me.cmdActualizar.Location = New System.Drawing.Point(300, 204)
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
        'tbImpresion
        '
        Me.tbImpresion.Controls.Add(Me.GroupBox5)
        Me.tbImpresion.Controls.Add(Me.GroupBox2)
        Me.tbImpresion.Controls.Add(Me.GroupBox1)
        Me.tbImpresion.Location = New System.Drawing.Point(4, 4)
        Me.tbImpresion.Name = "tbImpresion"
        Me.tbImpresion.Size = New System.Drawing.Size(440, 442)
        Me.tbImpresion.TabIndex = 2
        Me.tbImpresion.Text = "Impresion"
        Me.tbImpresion.UseVisualStyleBackColor = True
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
        Me.GroupBox5.Location = New System.Drawing.Point(13, 237)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(420, 108)
        Me.GroupBox5.TabIndex = 5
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
        Me.GroupBox2.Location = New System.Drawing.Point(13, 349)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(420, 56)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'cmdActualImpre
        '
        Me.cmdActualImpre.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualImpre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdActualImpre.Location = New System.Drawing.Point(307, 16)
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
        Me.GroupBox1.Location = New System.Drawing.Point(13, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(420, 216)
        Me.GroupBox1.TabIndex = 3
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
        'lblReImpresion
        '
        Me.lblReImpresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReImpresion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReImpresion.Location = New System.Drawing.Point(12, 481)
        Me.lblReImpresion.Name = "lblReImpresion"
        Me.lblReImpresion.Size = New System.Drawing.Size(115, 15)
        Me.lblReImpresion.TabIndex = 13
        Me.lblReImpresion.Text = "<F3> ReImpresion"
        '
        'lblConexion
        '
        Me.lblConexion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblConexion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConexion.ForeColor = System.Drawing.Color.DarkRed
        Me.lblConexion.Location = New System.Drawing.Point(213, 476)
        Me.lblConexion.Name = "lblConexion"
        Me.lblConexion.Size = New System.Drawing.Size(232, 20)
        Me.lblConexion.TabIndex = 16
        Me.lblConexion.Text = "Conexión Cerrada"
        '
        'frmTAPunto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 507)
        Me.Controls.Add(Me.lblConexion)
        Me.Controls.Add(Me.lblReImpresion)
        Me.Controls.Add(Me.TabTAP)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTAPunto"
        Me.Text = "TA-Punto"
        Me.TabTAP.ResumeLayout(False)
        Me.tbTAPunto.ResumeLayout(False)
        Me.gpbTarjeta.ResumeLayout(False)
        Me.gpbMonto.ResumeLayout(False)
        Me.gpbMonto.PerformLayout()
        Me.gpbDEmpresa.ResumeLayout(False)
        Me.gpbOperacion.ResumeLayout(False)
        Me.gpbCierre.ResumeLayout(False)
        Me.gpbDTarjeta.ResumeLayout(False)
        Me.gpbDTarjeta.PerformLayout()
        Me.gpbDCierre.ResumeLayout(False)
        Me.gpbITransaccion.ResumeLayout(False)
        Me.gpbITransaccion.PerformLayout()
        Me.gpbICierre.ResumeLayout(False)
        Me.tbConfig.ResumeLayout(False)
        Me.fmConf2.ResumeLayout(False)
        Me.fmConf2.PerformLayout()
        Me.fmConf1.ResumeLayout(False)
        Me.fmTransP.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.fmConexionIp.ResumeLayout(False)
        Me.fmConexionIp.PerformLayout()
        Me.tbImpresion.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.fmImpresora.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
