Imports System.Drawing.Printing

' Vista previa de los reportes que piden las consultas: modRep dice cuál y modDataView trae sus renglones
Public Class frmCrt_ImpReportes
    Inherits Form

    Friend WithEvents ppcReporte As New PrintPreviewControl
    Friend WithEvents pdcReporte As New PrintDocument
    Friend strTitulo As String
    Friend lstRenglones As New List(Of String)
    Private intRenglon As Integer

    Public Sub New()
        ClientSize = New Size(640, 600)
        ppcReporte.Dock = DockStyle.Fill
        ppcReporte.Document = pdcReporte
        Controls.Add(ppcReporte)
    End Sub

    ''' <summary>
    ''' Only report 8, the group catalogue, fills any lines. Any other modRep value leaves the title
    ''' empty and the list without rows, so the preview shows only the company name.
    ''' </summary>
    Private Sub frmCrt_ImpReportes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case modRep
            Case 8
                strTitulo = "Catálogo de grupos"
                lstRenglones.Add("Clave   Grupo")
                For Each drvGrupo As DataRowView In modDataView
                    ' The key is padded to 8 characters so names line up in the fixed-width font;
                    ' a key of 8 or more characters gets no gap.
                    lstRenglones.Add(drvGrupo("aCve").ToString.Trim.PadRight(8) + drvGrupo("aDes").ToString.Trim)
                Next
        End Select
        Text = strTitulo
        pdcReporte.DocumentName = strTitulo

        Dim oResize As New claseResizeForm
        oResize.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()
    End Sub

    Private Sub pdcReporte_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles pdcReporte.BeginPrint
        ' The preview can print the document more than once, so the row index restarts at 0 on
        ' each print run.
        intRenglon = 0
    End Sub

    Private Sub pdcReporte_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles pdcReporte.PrintPage
        Using fntTitulo As New Font("Arial", 14, FontStyle.Bold), fntRenglon As New Font("Courier New", 10)
            Dim sngY As Single = e.MarginBounds.Top
            e.Graphics.DrawString(modNombreEmpresa, fntRenglon, Brushes.Black, e.MarginBounds.Left, sngY)
            sngY += fntRenglon.GetHeight(e.Graphics)
            e.Graphics.DrawString(strTitulo, fntTitulo, Brushes.Black, e.MarginBounds.Left, sngY)
            sngY += fntTitulo.GetHeight(e.Graphics) * 2
            ' Fills the page from the top margin until the rows run out or the next line would
            ' start at or below the bottom margin. The company name and title repeat on every
            ' page.
            While intRenglon < lstRenglones.Count And sngY < e.MarginBounds.Bottom
                e.Graphics.DrawString(lstRenglones(intRenglon), fntRenglon, Brushes.Black, e.MarginBounds.Left, sngY)
                sngY += fntRenglon.GetHeight(e.Graphics)
                intRenglon += 1
            End While
        End Using
        ' More pages are requested while rows remain; intRenglon carries the position from one
        ' PrintPage call to the next.
        e.HasMorePages = intRenglon < lstRenglones.Count
    End Sub

End Class
