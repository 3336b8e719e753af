Imports System.Data.SqlClient

''' <summary>
''' Lookup dialog over the vwCer view. The user picks a certificate by double click or with the
''' Insert button, and its key is left in modClaveCer for the calling form to read after this form
''' closes.
''' </summary>
Public Class frmCrt_ConsultaCertificados

    Dim cnnBDCer As New SqlConnection
    Dim dapCer As New SqlDataAdapter
    Dim dasCer As New DataSet
    Dim davCer As New DataView

    Private Sub frmCrt_ConsultaCertificados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Sin selección, quien llama ve la clave vacía
        modClaveCer = ""

        Exhibe_grid()
        ToolTip1.SetToolTip(Me.grdCer, "Doble click en registro para insertar" & vbCr & "Click en columna para ordenar")

        Dim claseFormulario As New claseResizeForm
        claseFormulario.ResizeForm(Me, mWidht, mHeight)
        ' ResizeGrid works on the shared mGrd, so mGrd must point to this grid before the call.
        ' ResizeGrid also reuses the width factor that ResizeForm has just computed on the same
        ' instance.
        mGrd = grdCer
        claseFormulario.ResizeGrid()

        CenterToScreen()

        Dim claLogoSierra As New claseLogoSierra
        claLogoSierra.clase_ExhibeLogo()
        PicLogo.Image = claLogoSierra.clase_picLogo1c
        Try
            Me.Icon = claLogoSierra.clase_icon
        Catch ex As Exception
        End Try

    End Sub

    Private Sub grdCer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCer.DoubleClick
        If grdCer.CurrentRowIndex <> -1 And davCer.Count > 0 Then
            Asigna_campos()
            Me.Close()
        End If
    End Sub

    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        ' If reading the selection throws, the empty Catch leaves the form open and modClaveCer
        ' unchanged.
        Try
            Asigna_campos()
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Asigna_campos()
        ' CurrentRowIndex indexes the sorted view, which is what the grid shows, so the key
        ' matches the selected row.
        modClaveCer = davCer.Item(grdCer.CurrentRowIndex).Item("aCve").ToString.Trim
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDCer.ConnectionString = modstrcnnBDCer
            cnnBDCer.Open()
            dapCer.SelectCommand = New SqlCommand("SELECT * FROM vwCer ", cnnBDCer)
            dasCer = New DataSet
            dapCer.Fill(dasCer, "tabCer")
            davCer = dasCer.Tables("tabCer").DefaultView
            ' Sorting by aOrd sets the initial order; a column click in the grid re-sorts this
            ' same view, which keeps CurrentRowIndex consistent with it.
            davCer.Sort = "aOrd"
            davCer.AllowNew = False
            grdCer.DataSource = davCer
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCer.Dispose()
            cnnBDCer.Close()
        End Try

        lblReg.Text = davCer.Count.ToString
    End Sub

End Class
