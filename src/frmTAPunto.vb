' Holds the form's state and controls. Formatting, library, card-reader and cTAPISOTXTNad objects
' sit beside three flags that steer card reading and first-time setup. The controls cover card
' data, transaction details and print options. New only runs InitializeComponent, and Dispose
' frees the components container before the base form.
Imports TAPuntoLCliente
Imports Nad2010
Imports TAPuntoMCliente
Imports TAPISOTXTNad
Imports System.ComponentModel
Imports Nad2010WinControl
Imports Nad2010Dato

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTAPunto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created with the form, like NadISO, while cLibBase, cLibPunto, cTAPunto and cLeerTarjeta
    ''' stay Nothing until assigned.
    ''' </summary>
    Private Fto As New NadFormato
    Private cLibBase As TAPLibBase
    Private cLibPunto As TAPLibPunto
    Private cTAPunto As TAPunto
    Private NadISO As New cTAPISOTXTNad
    Private cLeerTarjeta As TAPLeerTarjeta 'Para el puerto Serie
    Private bLeerTarjeta As Boolean = False
    Dim bAddHandler As Boolean = False 'Para asociar la lectura de la tarjeta
    Dim bInicio As Boolean = True 'Para cambiar el formato la primera vez
    ''' <summary>
    ''' With no initializer this starts False.
    ''' </summary>
    Dim bLimpioCuadro As Boolean 'Para controla si se va a limplar cuadro o tirar excepcion

    ''' <summary>
    ''' The WithEvents control fields have no initializers, so they hold Nothing until
    ''' InitializeComponent runs here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if components.Dispose throws.
        Try
            ' components stays Nothing when no designer component needed a container, and it is
            ' only released on an explicit Dispose call, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Print options: copies, printer model, printer and destination.
    ''' </summary>
    Friend WithEvents cboCopias As System.Windows.Forms.ComboBox
    Friend WithEvents cboModImpresora As System.Windows.Forms.ComboBox
    Friend WithEvents cboImpresora As System.Windows.Forms.ComboBox
    Friend WithEvents cboDestino As System.Windows.Forms.ComboBox
    Friend WithEvents chkImpresion As System.Windows.Forms.CheckBox
    Friend WithEvents lblReImpresion As System.Windows.Forms.Label
    Friend WithEvents lblConexion As System.Windows.Forms.Label
    Friend WithEvents gpbDTarjeta As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Card fields use NadTextoNumero, while the holder name below is a plain TextBox.
    ''' </summary>
    Friend WithEvents txtCI As Nad2010WinControl.NadTextoNumero
    Friend WithEvents txtCVC As Nad2010WinControl.NadTextoNumero
    Friend WithEvents txtVencimiento As Nad2010WinControl.NadTextoNumero
    Friend WithEvents txtControl As Nad2010WinControl.NadTextoNumero
    Friend WithEvents txtNroTarjeta As Nad2010WinControl.NadTextoNumero
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTitular As System.Windows.Forms.Label
    Friend WithEvents txtTitular As System.Windows.Forms.TextBox
    Friend WithEvents optAcreditar As System.Windows.Forms.RadioButton
    Friend WithEvents optDevAcreditar As System.Windows.Forms.RadioButton
    Friend WithEvents gpbITransaccion As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Transaction details: payment method, user CI, original document and invoice number.
    ''' </summary>
    Friend WithEvents cmbFormaDePago As System.Windows.Forms.ComboBox
    Friend WithEvents lblFormaPago As System.Windows.Forms.Label
    Friend WithEvents lblNroDocOrg As System.Windows.Forms.Label
    Friend WithEvents lblCiUsu As System.Windows.Forms.Label
    Friend WithEvents txtCiUsu As System.Windows.Forms.TextBox
    Friend WithEvents txtDocOrg As System.Windows.Forms.TextBox
    Friend WithEvents txtNroFactura As System.Windows.Forms.TextBox
    Friend WithEvents lblNroFac As System.Windows.Forms.Label

End Class
