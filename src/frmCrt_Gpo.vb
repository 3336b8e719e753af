' Lets the user view and change the group value kept in the CerPrm parameter row whose key is
' 0001. On load the form reads that row into mGpo, then resizes, centres itself and shows the logo
' and icon. Saving opens the connection and passes the UPDATE text through strDatos and the typed
' key through strGpoX to Actualiza_datos2. It then records an audit entry, and Actualiza_datos2
' expects the connection to be open already.
Imports System.Data.SqlClient
Imports dllInstServSierra

Public Class frmCrt_Gpo
    Private cnnBDCli As New SqlClient.SqlConnection()
    Private dapCli As New SqlClient.SqlDataAdapter()
    Private cmdCli As New SqlClient.SqlCommand()
    Private darCli As SqlClient.SqlDataReader
    Private davCli As New DataView()
    Private datCli As New DataTable()
    Private dasCli As New DataSet()
    Private strCli As String
    Private strDatos As String
    Private cmdDatos As New SqlClient.SqlCommand()
    ''' <summary>
    ''' Untrimmed text of the key box, set by the save handler just before Actualiza_datos2 reads
    ''' it.
    ''' </summary>
    Private strGpoX As String


    Private Sub frmCrt_Gpo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Leer_Prm()
        Dim oResize As New claseResizeForm
        oResize.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()
        Dim oLogo As New claseLogoSierra
        oLogo.clase_ExhibeLogo()
        ' Logo and icon failures are swallowed so the form still opens without them.
        Try
            PicLogo.Image = oLogo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = oLogo.clase_icon
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Actualiza_datos2()
        Try
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDCli)
            ' A blank or whitespace-only key is stored as DBNull, and any other key is trimmed, so
            ' " A1 " is written as "A1".
            cmdDatos.Parameters.AddWithValue("@Gpo", If(strGpoX.Trim = "", CObj(DBNull.Value), CObj(strGpoX.Trim)))
            cmdDatos.Parameters.AddWithValue("@Cve", "0001")
            cmdDatos.ExecuteNonQuery()
            ' An error is left to the caller, which shows it and writes no audit entry.
        Finally
            ' Only the command is released here, and the caller closes the connection.
            cmdDatos.Dispose()
        End Try


    End Sub
    Private Sub Leer_Prm()
        Try
            cnnBDCli.ConnectionString = modstrcnnBDCer
            cnnBDCli.Open()
            ' PreparaStr turns the key into the quoted literal '0001'.
            strCli = "SELECT * FROM CerPrm WHERE CerPrm_Cve = " & PreparaStr("0001")
            cmdCli = New SqlClient.SqlCommand(strCli, cnnBDCli)
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)
            darCli = cmdCli.ExecuteReader()
            If darCli.HasRows Then
                If darCli.Read() Then
                    Try
                        ' Reads by column position 11 of SELECT *, so the result depends on the
                        ' table's column order. A null or non-string value leaves mGpo empty.
                        mGpo = darCli.GetString(11).Trim
                    Catch ex As Exception
                        mGpo = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            ' The reader stays Nothing if opening or the query failed first.
            If darCli IsNot Nothing Then darCli.Close()
            cnnBDCli.Close()
            cnnBDCli.Dispose()
        End Try
    End Sub
    Private Function PreparaStr(ByVal strValor As String) As String
        ' Blank input becomes an unquoted NULL. Otherwise quotes are doubled and the value
        ' trimmed, so a'b becomes 'a''b'.
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        ' Only clears the screen and writes nothing to the database.
        ctxtClaveGrupo.Text = ""
        lblGrupo.Text = ""
        ctxtClaveGrupo.Focus()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Try
            cnnBDCli.ConnectionString = modstrcnnBDCer
            cnnBDCli.Open()


            Try
                strGpoX = ctxtClaveGrupo.Text
            Catch ex As Exception
                strGpoX = ""
            End Try

            strCli = "UPDATE CerPrm SET CerPrm_Gpo = @Gpo" & _
                                                   " WHERE CerPrm_Cve = @Cve"
            'Prepara commando para actualizar datos 
            dapCli.UpdateCommand = New SqlClient.SqlCommand(strCli, cnnBDCli)

            'Actualiza datos 
            strDatos = strCli
            Actualiza_datos2()

            strTipo = "M"
            strActividad = "Modificación: Gpo: " & strGpoX & " " & lblGrupo.Text
            ' Reached only when the update did not throw.
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Libera objetos 
            dapCli.Dispose()
            cnnBDCli.Close()
            cnnBDCli.Dispose()
        End Try
    End Sub

End Class
