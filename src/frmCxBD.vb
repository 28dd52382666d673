''' <summary>
''' Edits the UDL file that gives the database connection: txtNomArch is its path, and the four
''' fields are its server, database, user and password.
''' </summary>
Public Class frmCxBD

    ''' <summary>
    ''' This is set only by CargarLib, and Load reads RutaUDL from it, so CargarLib must run before
    ''' the form is shown.
    ''' </summary>
    Dim cLibBase As TAPuntoLCliente.TAPLibBase

    Friend Sub CargarLib(ByVal oLibBase As TAPuntoLCliente.TAPLibBase)
        cLibBase = oLibBase
    End Sub

    Private Sub frmCxBD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtNomArch.Text = cLibBase.RutaUDL
        Try
            ' When LeerUDL returns Nothing, the four fields stay empty. When it throws, the error
            ' is shown and the form stays open with the path alone.
            Dim oUDL As System.Data.Common.DbConnectionStringBuilder = TAPuntoLCliente.TAPLibBase.LeerUDL(txtNomArch.Text.Trim)
            If Not IsNothing(oUDL) Then
                ' These are the standard OLE DB connection-string keys.
                txtServidor.Text = TAPuntoLCliente.TAPLibBase.Valor(oUDL, "Data Source")
                txtBaseDato.Text = TAPuntoLCliente.TAPLibBase.Valor(oUDL, "Initial Catalog")
                txtUsuario.Text = TAPuntoLCliente.TAPLibBase.Valor(oUDL, "User ID")
                txtClave.Text = TAPuntoLCliente.TAPLibBase.Valor(oUDL, "Password")
            End If
        Catch ex As Exception
            MsgBox("ERROR al Leer UDL - " & ex.Message, vbCritical, Me.Text)
        End Try
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        ' Only the path is required; the server, database, user and password may each be empty.
        If txtNomArch.Text.Trim = "" Then
            MsgBox("Ingrese la Ruta del Archivo UDL", vbExclamation, Me.Text)
            txtNomArch.Focus()
            Exit Sub
        End If
        Try
            ' The password is passed untrimmed, unlike the other fields, so its spaces are kept.
            TAPuntoLCliente.TAPLibBase.GrabarUDL(txtNomArch.Text.Trim, txtServidor.Text.Trim, txtBaseDato.Text.Trim, txtUsuario.Text.Trim, txtClave.Text)
            ' The form closes only after the save succeeds; on error it stays open for correction.
            Me.Close()
        Catch ex As Exception
            MsgBox("ERROR al Grabar UDL - " & ex.Message, vbCritical, Me.Text)
        End Try
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' This closes without saving, but txtNomArch keeps its text, and
        ' frmTAPunto.cmdConfUDL_Click copies that text whichever button closed the dialog.
        Me.Close()
    End Sub

End Class
