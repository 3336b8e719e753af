Imports System.Data.SqlClient

''' <summary>
''' Writes one row to the CerSeg security log per call, using the four public fields that
''' Registra_seguridad in modPrincipal sets just before calling.
''' </summary>
Public Class claseRegistraSeguridad

    Public NumeroUsuario As String
    Public NombreUsuario As String
    Public Tipo As String
    Public Actividad As String

    Public Sub Registra_Seguridad()
        'Registra una actividad en la bitácora de seguridad CerSeg
        Dim cnnBDSeg As New SqlConnection(modstrcnnBDCer)
        Try
            cnnBDSeg.Open()
            Dim cmdSeg As New SqlCommand("INSERT INTO CerSeg VALUES (@Fec, @Usu, @Nom, @Tip, @Act)", cnnBDSeg)
            cmdSeg.Parameters.AddWithValue("@Fec", Format(Now, "yyyyMMdd HH:mm:ss"))
            ' A field left as Nothing is stored as an empty string rather than NULL.
            cmdSeg.Parameters.AddWithValue("@Usu", If(NumeroUsuario, ""))
            cmdSeg.Parameters.AddWithValue("@Nom", If(NombreUsuario, ""))
            cmdSeg.Parameters.AddWithValue("@Tip", If(Tipo, ""))
            ' Mid keeps at most the first 200 characters, so a longer activity text is cut to that
            ' length.
            cmdSeg.Parameters.AddWithValue("@Act", Mid(If(Actividad, ""), 1, 200))
            cmdSeg.ExecuteNonQuery()
        Catch ex As Exception
            ' A failure is only shown to the user; the action that asked for the log entry has
            ' already been carried out and stays in place.
            MessageBox.Show("Error al registrar seguridad: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDSeg.Close()
        End Try
    End Sub

End Class
