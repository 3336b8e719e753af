Imports System.Data.SqlClient

' Compra automática: a cada certificado marcado con "Compra automática" le registra la compra de su importe
' (opción 0 de CerPrm_Vec) o de lo que le falta a su saldo para llegar al importe (opción 1)
Public Class frmCrt_AltaMovAut
    Inherits Form

    Friend WithEvents grdCer As New DataGridView
    Friend WithEvents ToolStrip1 As New ToolStrip
    Friend WithEvents CompraToolStripButton As New ToolStripButton("&Compra")
    Friend lblReg As New Label
    Private davCer As DataView

    ''' <summary>
    ''' Builds the controls in code; the Load handler later rescales these sizes through
    ''' claseResizeForm.
    ''' </summary>
    Public Sub New()
        Text = "Compra automática manual"
        ClientSize = New Size(480, 420)
        grdCer.SetBounds(8, 48, 464, 340)
        grdCer.ReadOnly = True
        grdCer.AllowUserToAddRows = False
        grdCer.RowHeadersVisible = False
        grdCer.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        lblReg.SetBounds(420, 394, 50, 18)
        ToolStrip1.Items.Add(CompraToolStripButton)
        Controls.AddRange(New Control() {grdCer, lblReg, ToolStrip1})
    End Sub

    Private Sub frmCrt_AltaMovAut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oResize As New claseResizeForm
        oResize.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()
        Exhibe_grid()
    End Sub

    ''' <summary>
    ''' Lists only certificates whose CerCer_Vec starts with 1, the same filter Proceso_Compra uses,
    ''' so the grid shows the rows a purchase run will go through.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            Using cnnBDCer As New SqlConnection(modstrcnnBDCer)
                Dim dapCer As New SqlDataAdapter("SELECT CerCer_Cve, CerCer_Nom, CerCer_Imp FROM CerCer WHERE CerCer_Vec LIKE @Vec ORDER BY CerCer_Cve", cnnBDCer)
                dapCer.SelectCommand.Parameters.AddWithValue("@Vec", "1%")
                Dim datCer As New DataTable("tabCer")
                dapCer.Fill(datCer)
                ' Each call builds a new table, so after a purchase the grid is refilled from the
                ' database.
                davCer = datCer.DefaultView
                grdCer.DataSource = davCer
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        lblReg.Text = davCer.Count.ToString
    End Sub

    Private Sub CompraToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompraToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        Dim intCompras As Integer = Proceso_Compra()
        Cursor.Current = Cursors.Default
        Beep()
        MessageBox.Show("Compras registradas: " + intCompras.ToString, "Compra automática", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exhibe_grid()
    End Sub

    ' Registra las compras de hoy y devuelve cuántas; también lo corre "JaltaZo.exe /compra" sin ventana
    Public Function Proceso_Compra() As Integer
        ' One connection stays open for the parameter read, every balance query and every insert.
        ' The inserts are not grouped in a transaction, so an exception midway keeps the rows
        ' already written, reaches the caller and skips the security log entry.
        Dim intCompras As Integer = 0
        Using cnnBDCer As New SqlConnection(modstrcnnBDCer)
            cnnBDCer.Open()
            Dim cmdPrm As New SqlCommand("SELECT CerPrm_Vec FROM CerPrm WHERE CerPrm_Cve = @Cve", cnnBDCer)
            cmdPrm.Parameters.AddWithValue("@Cve", "0001")
            ' Only the first character of CerPrm_Vec picks the option: "1" tops each certificate
            ' up to its amount, and any other value buys the full amount.
            Dim strOpc As String = Mid(cmdPrm.ExecuteScalar().ToString, 1, 1)

            Dim datCer As New DataTable
            Dim dapCer As New SqlDataAdapter("SELECT CerCer_Cve, CerCer_Imp FROM CerCer WHERE CerCer_Vec LIKE @Vec", cnnBDCer)
            dapCer.SelectCommand.Parameters.AddWithValue("@Vec", "1%")
            dapCer.Fill(datCer)

            For Each drCer As DataRow In datCer.Rows
                ' A null amount counts as 0, which the positive check below then skips.
                Dim decImp As Decimal = If(IsDBNull(drCer(1)), 0D, CDec(drCer(1)))
                If strOpc = "1" Then
                    Dim cmdSal As New SqlCommand("SELECT COALESCE(SUM(CerCdx_Car), 0) - COALESCE(SUM(CerCdx_Abo), 0) FROM CerCdx WHERE CerCdx_Cve = @Cve", cnnBDCer)
                    cmdSal.Parameters.AddWithValue("@Cve", drCer(0))
                    ' Balance is the sum of charges minus the sum of credits. For example, an
                    ' amount of 500 and a balance of 180 give a purchase of 320, while a balance
                    ' of 500 or more gives 0 or less and no row.
                    decImp -= CDec(cmdSal.ExecuteScalar())
                End If
                If decImp > 0 Then
                    ' Each purchase becomes one CerCdx row dated today in yyyyMMdd form that
                    ' carries the computed amount. No earlier purchase is checked for, so with
                    ' option 0 a second run inserts the same amounts again.
                    Dim cmdCdx As New SqlCommand("INSERT INTO CerCdx VALUES (@Cve, @Fec, '000', NULL, NULL, NULL, @Car, 0, '0')", cnnBDCer)
                    cmdCdx.Parameters.AddWithValue("@Cve", drCer(0))
                    cmdCdx.Parameters.AddWithValue("@Fec", Format(Date.Today, "yyyyMMdd"))
                    cmdCdx.Parameters.AddWithValue("@Car", decImp)
                    cmdCdx.ExecuteNonQuery()
                    intCompras += 1
                End If
            Next
        End Using

        ' The count is logged even when it is 0.
        strTipo = "P"
        strActividad = "Compra automática: " + intCompras.ToString + " certificados."
        Registra_seguridad()
        Return intCompras
    End Function

End Class
