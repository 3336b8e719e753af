' Lets the user view and change the automatic purchase option, which is kept as the first
' character of the parameter vector in CerPrm row 0001. On load, Leer_Prm reads the vector into
' strVec and selects the matching combo entry. Saving overwrites that character, writes the whole
' vector back and logs a security entry. strVec is shared between the read and the save, so a save
' depends on an earlier successful read. Two toolbar buttons open other forms modally.
Imports System.Data.SqlClient
Public Class frmCrt_ManPrm
    Dim cnnBDCli As New SqlConnection
    Dim cnnBDCer As New SqlConnection

    Dim dapCdx As New SqlDataAdapter
    Dim cmdCdx As New SqlCommand
    Dim darCdx As SqlDataReader
    Dim dasCdx As New DataSet
    Dim strCdx As String

    Dim dapCer As New SqlDataAdapter
    Dim dasCer As New DataSet
    Dim darCer As SqlDataReader
    Dim cmdCer As New SqlCommand
    Dim strCer As String

    Dim strDatos As String
    Dim cmdDatos As New SqlCommand
    Dim bload As Boolean = False

    ''' <summary>
    ''' Holds the full parameter vector as read, so a save can write back every character it does
    ''' not change.
    ''' </summary>
    Dim strVec As String
    Dim strSta As String

    ''' <summary>
    ''' Holds the option character taken from the vector; it defaults to "0" on each read.
    ''' </summary>
    Dim strOpc As String

    Private Sub frmCrt_ManPrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs before the resize and logo steps, so a read error is shown before the form is laid
        ' out.
        Call Leer_Prm()

        Dim claseFormulario As New claseResizeForm
        claseFormulario.ResizeForm(Me, mWidht, mHeight)

        '' para centrar el formulario 
        Me.CenterToScreen()

        Dim claLogoSierra As New claseLogoSierra
        claLogoSierra.clase_ExhibeLogo()
        ' A missing logo or icon is ignored, so the form still opens.
        Try
            PicLogo.Image = claLogoSierra.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = claLogoSierra.clase_icon
        Catch ex As Exception

        End Try

    End Sub


    Private Sub Proceso_Grabar()
        Try
            ' The first character of the CerPrm_Vec string holds the automatic purchase option: 0 is
            ' "Cargar importe", 1 is "Cargar diferencia". Only that character is replaced, so the rest
            ' of the vector is kept. With no vector read (no row, or the read failed) this fails.
            Mid(strVec, 1, 1) = cmbDefOpc.SelectedIndex.ToString

            cnnBDCli.ConnectionString = modstrcnnBDCer
            cnnBDCli.Open()

            ' Both values go through PreparaStr, so quotes in the vector are doubled.
            strCdx = "UPDATE CerPrm SET " & _
                "CerPrm_Vec = " & PreparaStr(strVec) & _
                " WHERE CerPrm_Cve = " & PreparaStr("0001")

            dapCdx.UpdateCommand = New SqlCommand(strCdx, cnnBDCli)

            strDatos = strCdx
            Call Actualiza_datos2()

            ' Actualiza_datos2 raises its errors, so the audit entry is written only for an update
            ' that was made.
            strTipo = "M"
            strActividad = "Modificación opción: " & cmbDefOpc.Text
            Call Registra_seguridad()

            Beep()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            cnnBDCli.Close()
            cnnBDCli.Dispose()
        End Try
    End Sub

    Private Sub Leer_Prm()
        Try
            cnnBDCer.ConnectionString = modstrcnnBDCer
            cnnBDCer.Open()

            strCer = "SELECT * FROM CerPrm WHERE CerPrm_Cve = " & PreparaStr("0001")
            cmdCer = New SqlCommand(strCer, cnnBDCer)
            dapCer.SelectCommand = New SqlCommand(strCer, cnnBDCer)
            darCer = cmdCer.ExecuteReader

            ' Set before the read, so a failed GetString leaves option 0 selected while strVec
            ' becomes 100 zeros.
            strOpc = "0"
            If darCer.HasRows Then
                If darCer.Read Then
                    Try
                        strVec = darCer.GetString(11).Trim
                        strOpc = Mid(strVec, 1, 1)
                    Catch ex As Exception
                        strVec = StrDup(100, "0")

                    End Try
                    ' Val gives 0 for an empty or non-numeric character, so "" or "A" selects
                    ' entry 0. An index outside the list raises an error, which the outer handler
                    ' shows. With no row, nothing is selected and strVec stays unset.
                    cmbDefOpc.SelectedIndex = CInt(Val(strOpc))
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Cleanup runs whether or not the read succeeded. The reader is closed only if it was
            ' opened.
            cmdCer.Dispose()
            dapCer.Dispose()
            If darCer IsNot Nothing Then darCer.Close()
            cnnBDCer.Close()
            cnnBDCer.Dispose()
        End Try
    End Sub

    Private Sub Actualiza_datos2()
        Try
            ' Runs on cnnBDCli, so the caller must open that connection first.
            cmdDatos = New SqlCommand(strDatos, cnnBDCli)
            cmdDatos.ExecuteNonQuery()
            ' An error is left to the caller, which shows it and writes no audit entry.
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String
        ' Esta función da formato para ingresar datos en sentencias SQL
        If strValor.Trim = "" Then Return "NULL"
        ' For example, " O'Neil " becomes 'O''Neil'. Blank input becomes NULL without quotes.
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
    Call Proceso_Grabar()
End Sub


Private Sub CompraToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompraToolStripButton1.Click
    ' The wait cursor is shown while the dialog is built. The dialog is disposed after it closes,
    ' so each click opens a fresh instance.
    Cursor.Current = Cursors.WaitCursor
    Dim frmAut As New frmCrt_AltaMovAut
    frmAut.ShowDialog()
    frmAut.Dispose()
    Cursor.Current = Cursors.Default
End Sub

Private Sub ProgrmarToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgrmarToolStripButton2.Click
        Cursor.Current = Cursors.WaitCursor
    Dim frmPrgTar As New frmCrt_PrgTar
    frmPrgTar.ShowDialog()
    frmPrgTar.Dispose()
    Cursor.Current = Cursors.Default
End Sub

End Class
