' Programa la compra automática cada mes con el programador de tareas de Windows (schtasks)
Public Class frmCrt_PrgTar
    Inherits Form

    Friend nudDia As New NumericUpDown
    Friend dtpHora As New DateTimePicker
    Friend WithEvents ToolStrip1 As New ToolStrip
    Friend WithEvents GuardarToolStripButton As New ToolStripButton("&Guardar")

    Public Sub New()
        Text = "Programar compra automática"
        ClientSize = New Size(280, 130)
        ' Limits the day to 1 through 31, the value passed to /D.
        nudDia.Minimum = 1
        nudDia.Maximum = 31
        dtpHora.Format = DateTimePickerFormat.Custom
        dtpHora.CustomFormat = "HH:mm"
        dtpHora.ShowUpDown = True
        Dim lblDia As New Label With {.Text = "Día del mes"}
        Dim lblHora As New Label With {.Text = "Hora"}
        lblDia.SetBounds(12, 56, 80, 20) : nudDia.SetBounds(100, 56, 50, 20)
        lblHora.SetBounds(12, 86, 80, 20) : dtpHora.SetBounds(100, 86, 70, 20)
        ToolStrip1.Items.Add(GuardarToolStripButton)
        Controls.AddRange(New Control() {lblDia, nudDia, lblHora, dtpHora, ToolStrip1})
    End Sub

    Private Sub frmCrt_PrgTar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oResize As New claseResizeForm
        oResize.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Dim strHora As String = Format(dtpHora.Value, "HH:mm")
        ' Path of the running executable, quoted inside /TR so a path containing spaces still
        ' works.
        Dim strExe As String = Reflection.Assembly.GetExecutingAssembly().Location
        Dim proTarea As New Process
        proTarea.StartInfo.FileName = "schtasks"
        ' Creates one monthly task under a fixed name, run on the chosen day at HH:mm. /F replaces
        ' an existing task of that name, so saving again changes the schedule instead of adding a
        ' second task. The task runs this executable with /compra, which Main turns into a
        ' purchase run with no form.
        proTarea.StartInfo.Arguments = "/Create /F /SC MONTHLY /D " + nudDia.Value.ToString + " /ST " + strHora +
                                       " /TN ""Compra automatica de certificados"" /TR ""\""" + strExe + "\"" /compra"""
        proTarea.StartInfo.UseShellExecute = False
        Try
            proTarea.Start()
            ' Waits for schtasks to finish so its exit code can be checked. A nonzero code
            ' produces the same error message as a failed start, and in that case nothing is
            ' logged and the form stays open.
            proTarea.WaitForExit()
            If proTarea.ExitCode <> 0 Then Throw New Exception("schtasks terminó con el código " + proTarea.ExitCode.ToString)
        Catch ex As Exception
            MessageBox.Show("No se pudo programar la tarea: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        strTipo = "M"
        strActividad = "Programación compra automática: día " + nudDia.Value.ToString + " " + strHora
        Registra_seguridad()
        Beep()
        Close()
    End Sub

End Class
