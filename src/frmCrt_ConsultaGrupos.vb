' Lets the user pick a group from a grid filled from the vwGpo view, or print that list. On load,
' Exhibe_grid fills the grid once, then the form is resized, centred and given its logo and icon.
' A double click or the insert button copies the current row's aCve value into the shared
' modClaveGrupo and closes the form, so the caller reads the choice from that variable once the
' form has closed. Printing passes the same DataView, with any sort the user applied, to the
' report form and then records the action.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data

Public Class frmCrt_ConsultaGrupos

    Dim claExhibeLogo As New claseExhibeLogo


    Dim claRegSeg As New claseRegistraSeguridad

    Dim cnnBDVIP As New SqlConnection
    Dim dapGrupo As New SqlDataAdapter
    Dim dasGrupo As New DataSet
    Dim cmdGrupo As New SqlCommand
    Dim strGrupo As String

    Dim davGrupo As New DataView
    Dim datGrupo As New DataTable

    Private Sub frmCrt_ConsultaGrupos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Cleared first so that closing the form without choosing a row leaves no earlier group
        ' key behind for the caller.
        modClaveGrupo = ""

        Exhibe_grid()
        Tool_tips()

        modStrSort = ""

        Dim claseFormulario As New claseResizeForm 'NUEVO 2014
        claseFormulario.ResizeForm(Me, mWidht, mHeight)

        ' ResizeGrid works on the shared mGrd, so the grid must be assigned before the call.
        mGrd = grdGrupo
        claseFormulario.ResizeGrid()


        CenterToScreen()

        ' Logo del sistema (esquina inferior izquierda)
        Dim claLogoSierra As New claseLogoSierra

        claLogoSierra.clase_ExhibeLogo()

        Try
            PicLogo.Image = claLogoSierra.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = claLogoSierra.clase_icon
        Catch ex As Exception

        End Try

    End Sub

    Private Sub grdGrupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGrupo.Click
        ' CurrentRowIndex is -1 when the grid has no current row, such as after an empty result,
        ' so nothing is selected.
        If grdGrupo.CurrentRowIndex <> -1 Then
            grdGrupo.Select(grdGrupo.CurrentRowIndex) 'Resalta renglon seleccionado
        End If
    End Sub

    Private Sub grdGrupo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGrupo.DoubleClick
        If grdGrupo.CurrentRowIndex <> -1 Then
            Asigna_campos()
            Me.Close()
        End If
    End Sub

    Private Sub Inactivar_campos()

        grdGrupo.Enabled = False
        InsertarToolStripButton.Enabled = False
        ImprimirToolStripButton.Enabled = False

    End Sub

    Private Sub Asigna_campos()

        ' The index is applied to the DataView rather than the table, so after a column-header
        ' sort it still points at the row the user sees.
        modClaveGrupo = davGrupo.Item(grdGrupo.CurrentRowIndex).Item("aCve").ToString.Trim


    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(Me.grdGrupo, "Doble click en registro para insertar" & vbCr & "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDVIP.ConnectionString = modstrcnnBDCer
            cnnBDVIP.Open()
            strGrupo = "SELECT * FROM vwGpo "
            dapGrupo.SelectCommand = New SqlCommand(strGrupo, cnnBDVIP)
            ' A new DataSet on each call keeps rows from being appended to an earlier fill.
            dasGrupo = New DataSet
            dapGrupo.Fill(dasGrupo, "grdGrupo")
            datGrupo = dasGrupo.Tables("grdGrupo")

            If dasGrupo IsNot Nothing Then
                ' The default view is kept because selection, the record count and printing all
                ' read from davGrupo.
                davGrupo = dasGrupo.Tables("grdGrupo").DefaultView
                grdGrupo.DataSource = davGrupo

            End If

        Catch Excep As Exception
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdGrupo.Dispose()
            dapGrupo.Dispose()
            dasGrupo.Dispose()

            cnnBDVIP.Close()
            cnnBDVIP.Dispose()
        End Try

        ' Shows the number of rows in the view; for example, 12 groups displays "12".
        lblReg.Text = davGrupo.Count.ToString

    End Sub

    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click

        Try
            ' With no current row, the lookup at index -1 throws, the close is skipped and the
            ' form stays open.
            Asigna_campos()
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click

        Try
            modRep = 8
            ' Both shared values are set before the modal report form opens, so it can read them
            ' while it is shown.
            modDataView = davGrupo 'Envia dataview al form frmImpReportes

            Cursor.Current = Cursors.WaitCursor

            Dim frmRep As New frmCrt_ImpReportes
            frmRep.ShowDialog()
            frmRep.Dispose()


            Cursor.Current = Cursors.Default

            ' Registra seguridad
            strTipo = "R"
            strActividad = "Reporte: Catálogo de Grupos"
            ' This runs only after the report dialog has closed without an exception, with type
            ' "R" and the report name as the logged activity.
            Registra_seguridad()

        Catch Excep As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(Excep.Message)
        End Try

    End Sub

End Class
