Imports System.Configuration
Imports System.Data.SqlClient

''' <summary>
''' Holds the program's shared state and entry point. Main reads app.config and the CerPrm
''' parameters, then opens the form named by the first argument. The public fields carry values
''' between forms and into the security log.
''' </summary>
Module modPrincipal

    'Conexión y usuario (app.config)
    Public modstrcnnBDCer As String
    Public modClaveUsuarioAcceso As String
    Public modNombreUsuarioAcceso As String

    'Parámetros del sistema (CerPrm "0001")
    Public modNombreEmpresa As String
    Public modClaveLicencia As String
    ''' <summary>
    ''' Design size of the forms, read from CerPrm. The forms pass it to ResizeForm, which leaves a
    ''' form unscaled when either value is 0 or less.
    ''' </summary>
    Public mWidht As Integer
    Public mHeight As Integer
    Public mSvrSmtp As String
    Public mPtoSmtp As String
    Public mSegSmtp As String
    Public mDeEmi As String
    Public mPswEmi As String
    Public mCopia As String

    'Intercambio entre formas
    Public modClaveCer As String = ""
    Public modClaveGrupo As String = ""
    Public modMensaje As String
    Public modStrFiltro As String
    Public modStrSort As String
    Public modRep As Integer
    Public modDataView As DataView
    ''' <summary>
    ''' Must be set just before claseResizeForm.ResizeGrid, which resizes this grid's columns.
    ''' </summary>
    Public mGrd As DataGrid
    Public mGpo As String
    Public mNomEmp As String
    Public mEmail As String
    Public mRep As String

    'Bitácora de seguridad
    Public strTipo As String
    Public strActividad As String

    Public Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Leer_Configuracion()

        ' Without arguments the btnOrd form opens; the argument is matched in lower case.
        Dim strForma As String = "btnOrd"
        If args.Length > 0 Then strForma = args(0)

        Select Case strForma.ToLower
            Case "/compra"
                ' /compra runs the purchase without showing any form; the form is created only to
                ' call Proceso_Compra.
                Dim frmAut As New frmCrt_AltaMovAut
                frmAut.Proceso_Compra()
            Case "frmcrt_altamovimientos"
                Application.Run(New frmCrt_AltaMovimientos)
            Case "frmcrt_gpo"
                Application.Run(New frmCrt_Gpo)
            Case "frmcrt_manprm"
                Application.Run(New frmCrt_ManPrm)
            Case Else
                Application.Run(New btnOrd)
        End Select
    End Sub

    Public Sub Leer_Configuracion()
        'Conexión y usuario firmado
        modstrcnnBDCer = ConfigurationManager.AppSettings("ConexionBDCer")
        modClaveUsuarioAcceso = ConfigurationManager.AppSettings("ClaveUsuario")
        modNombreUsuarioAcceso = ConfigurationManager.AppSettings("NombreUsuario")

        'Parámetros del sistema
        Dim cnnBDPrm As New SqlConnection(modstrcnnBDCer)
        Try
            cnnBDPrm.Open()
            Dim cmdPrm As New SqlCommand("SELECT * FROM CerPrm WHERE CerPrm_Cve = @Cve", cnnBDPrm)
            cmdPrm.Parameters.AddWithValue("@Cve", "0001")
            Dim darPrm As SqlDataReader = cmdPrm.ExecuteReader()
            ' Only the parameter row with key 0001 is read. If that row is missing, every field
            ' keeps its default and both form sizes stay 0.
            If darPrm.Read Then
                modNombreEmpresa = Leer_Campo(darPrm, 1)
                modClaveLicencia = Leer_Campo(darPrm, 2)
                mSvrSmtp = Leer_Campo(darPrm, 3)
                mPtoSmtp = Leer_Campo(darPrm, 4)
                mSegSmtp = Leer_Campo(darPrm, 5)
                mDeEmi = Leer_Campo(darPrm, 6)
                mPswEmi = Leer_Campo(darPrm, 7)
                mCopia = Leer_Campo(darPrm, 8)
                ' Columns are read by position, so the CerPrm column order must match these
                ' indexes; Val gives 0 for a size that is not numeric.
                mWidht = Val(Leer_Campo(darPrm, 9))
                mHeight = Val(Leer_Campo(darPrm, 10))
            End If
            darPrm.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDPrm.Close()
        End Try
    End Sub

    Private Function Leer_Campo(ByVal darPrm As SqlDataReader, ByVal intCol As Integer) As String
        ' NULL becomes an empty string, and any other value becomes trimmed text.
        If darPrm.IsDBNull(intCol) Then Return ""
        Return darPrm.GetValue(intCol).ToString.Trim
    End Function

    ''' <summary>
    ''' The user comes from app.config, so every log entry carries the user configured there.
    ''' </summary>
    Public Sub Registra_seguridad()
        ' Ejecuta el registro de bitácora de seguridad
        Dim claRegSeg As New claseRegistraSeguridad

        claRegSeg.NumeroUsuario = modClaveUsuarioAcceso
        claRegSeg.NombreUsuario = modNombreUsuarioAcceso

        claRegSeg.Tipo = strTipo
        claRegSeg.Actividad = strActividad

        claRegSeg.Registra_Seguridad()
    End Sub

End Module
