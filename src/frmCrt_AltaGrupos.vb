Imports System.Data.SqlClient

''' <summary>
''' Maintains the CerGpo group catalogue. Typing a three-character key brings up the stored name.
''' Saving either renames that group or adds a new one, and each change is written to the security
''' log.
''' </summary>
Public Class frmCrt_AltaGrupos

    Private Sub frmCrt_AltaGrupos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oResize As New claseResizeForm
        oResize.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()

        Dim oLogo As New claseLogoSierra
        oLogo.clase_ExhibeLogo()
        PicLogo.Image = oLogo.clase_picLogo1c
        Try
            Me.Icon = oLogo.clase_icon
        Catch ex As Exception
        End Try

        Proceso_nuevo()
    End Sub

    Private Sub ctxtClaveGrupo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctxtClaveGrupo.TextChanged
        'Un grupo existente muestra su nombre para modificarlo
        If Len(ctxtClaveGrupo.Text) = 3 Then
            Dim objDes As Object = Ejecutar("SELECT CerGpo_Des FROM CerGpo WHERE CerGpo_Cve = @Cve", True)
            If objDes IsNot Nothing AndAlso Not IsDBNull(objDes) Then ctxtNombre.Text = objDes.ToString.Trim
        End If
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_nuevo()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        If ctxtClaveGrupo.Text.Trim = "" Then
            Beep()
            ErrorProv.SetError(ctxtClaveGrupo, "Este campo requiere información")
            Exit Sub
        End If
        ErrorProv.SetError(ctxtClaveGrupo, "")
        If ctxtNombre.Text.Trim = "" Then
            Beep()
            ErrorProv.SetError(ctxtNombre, "Este campo requiere información")
            Exit Sub
        End If
        ErrorProv.SetError(ctxtNombre, "")

        'Modifica el nombre de un grupo existente, o da de alta uno nuevo
        If CInt(Ejecutar("UPDATE CerGpo SET CerGpo_Des = @Des WHERE CerGpo_Cve = @Cve", False)) > 0 Then
            strTipo = "M"
            strActividad = "Modificación: Grupo, " + ctxtClaveGrupo.Text.Trim + ", " + ctxtNombre.Text.Trim
        Else
            Ejecutar("INSERT INTO CerGpo VALUES (@Cve, @Des)", False)
            strTipo = "A"
            strActividad = "Alta: Grupo, " + ctxtClaveGrupo.Text.Trim + ", " + ctxtNombre.Text.Trim
        End If
        ' Registra_seguridad reads strTipo and strActividad, so both must be set before this call.
        Registra_seguridad()
        Beep()

        Proceso_nuevo()
    End Sub

    Private Function Ejecutar(ByVal strSql As String, ByVal bolConsulta As Boolean) As Object
        Dim cnnBDGpo As New SqlConnection(modstrcnnBDCer)
        Try
            cnnBDGpo.Open()
            Dim cmdGpo As New SqlCommand(strSql, cnnBDGpo)
            cmdGpo.Parameters.AddWithValue("@Cve", ctxtClaveGrupo.Text.Trim)
            cmdGpo.Parameters.AddWithValue("@Des", ctxtNombre.Text.Trim)
            If bolConsulta Then Return cmdGpo.ExecuteScalar()
            Return cmdGpo.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            cnnBDGpo.Close()
        End Try
    End Function

    ''' <summary>
    ''' Clearing the key box fires TextChanged, which does nothing because the length is 0.
    ''' </summary>
    Private Sub Proceso_nuevo()
        ErrorProv.SetError(ctxtClaveGrupo, "")
        ErrorProv.SetError(ctxtNombre, "")
        ctxtClaveGrupo.Text = ""
        ctxtNombre.Text = ""
        ctxtClaveGrupo.Focus()
    End Sub

End Class
