Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Ayudas de las pruebas: corren una prueba en un hilo de interfaz, contestan los diálogos
' modales como lo haría el usuario y leen o preparan la base de datos de pruebas.
Public Module Pantalla

    ' Lo que el usuario hará con cada diálogo modal que aparezca, en orden
    Private ReadOnly Respuestas As New Queue(Of Action(Of Form))
    ' Texto de cada cuadro de mensaje que apareció
    Public ReadOnly Mensajes As New List(Of String)
    Private ReadOnly Atendidas As New HashSet(Of Form)

    Public Sub Correr(prueba As Action)
        Dim falla As ExceptionDispatchInfo = Nothing
        Respuestas.Clear() : Mensajes.Clear() : Atendidas.Clear()
        Dim hilo As New Thread(
            Sub()
                Dim reloj As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler reloj.Tick, AddressOf Revisar
                Try
                    JaltaZo.Leer_Configuracion()
                    reloj.Start()
                    prueba()
                Catch ex As Exception
                    falla = ExceptionDispatchInfo.Capture(ex)
                Finally
                    reloj.Dispose()
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList() : f.Dispose() : Next
                End Try
            End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start()
        If Not hilo.Join(120000) Then Throw New TimeoutException("La prueba no terminó")
        If falla IsNot Nothing Then falla.Throw()
    End Sub

    ' El usuario hará esto con el siguiente diálogo modal
    Public Sub Responder(accion As Action(Of Form))
        Respuestas.Enqueue(accion)
    End Sub

    ' El usuario contestará el siguiente cuadro de mensaje con este botón
    Public Sub Contestar(boton As DialogResult)
        Responder(Sub(f) f.DialogResult = boton)
    End Sub

    Private Sub Revisar(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Atendidas.Contains(f) Then Continue For
            Atendidas.Add(f)
            If f.GetType().Name = "MessageBoxForm" Then Mensajes.Add(TextoMensaje(f))
            If Respuestas.Count > 0 Then
                ' Fuera del reloj, para que un diálogo que abra la respuesta también se conteste
                Dim accion As Action(Of Form) = Respuestas.Dequeue()
                f.BeginInvoke(Sub() accion(f))
            Else
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    Private Function TextoMensaje(f As Form) As String
        Dim campo As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(campo Is Nothing, f.Text, CStr(campo.GetValue(f)))
    End Function

    ' Deja que la forma procese sus mensajes pendientes
    Public Sub Esperar()
        For i As Integer = 1 To 5 : Application.DoEvents() : Thread.Sleep(10) : Next
    End Sub

    ' Lanza un evento protegido del control (OnKeyDown, OnDoubleClick, ...) como lo haría el usuario
    Public Sub Evento(control As Control, metodo As String, argumento As EventArgs)
        control.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                    {argumento.GetType()}, Nothing).Invoke(control, {argumento})
        Esperar()
    End Sub

    Public Sub Tecla(control As Control, tecla As Keys)
        Evento(control, "OnKeyDown", New KeyEventArgs(tecla))
    End Sub

    '-------------------------------------------------------------- base de datos de pruebas
    Private Function Comando(sql As String, valores As Object()) As SqlCommand
        Dim cnn As New SqlConnection(ConfigurationManager.AppSettings("ConexionBDCer"))
        cnn.Open()
        Dim cmd As New SqlCommand(sql, cnn)
        For i As Integer = 0 To valores.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Public Sub Ejecutar(sql As String, ParamArray valores As Object())
        Using cmd As SqlCommand = Comando(sql, valores)
            cmd.ExecuteNonQuery()
            cmd.Connection.Close()
        End Using
    End Sub

    Public Function Valor(sql As String, ParamArray valores As Object()) As Object
        Using cmd As SqlCommand = Comando(sql, valores)
            Dim v As Object = cmd.ExecuteScalar()
            cmd.Connection.Close()
            Return v
        End Using
    End Function

    Public Function Renglones(sql As String, ParamArray valores As Object()) As DataTable
        Using cmd As SqlCommand = Comando(sql, valores)
            Dim tabla As New DataTable
            tabla.Load(cmd.ExecuteReader())
            cmd.Connection.Close()
            Return tabla
        End Using
    End Function

    ' Deja la base de datos como la de una instalación nueva
    Public Sub Limpiar()
        Ejecutar("DELETE FROM CerCdx") : Ejecutar("DELETE FROM CerCer") : Ejecutar("DELETE FROM CerSeg") : Ejecutar("DELETE FROM CerFol")
        Ejecutar("DELETE FROM CerGpo WHERE CerGpo_Cve <> '000'")
    End Sub

    ' Desde aquí la aplicación no alcanza el servidor de base de datos (nada escucha en el puerto 1)
    Public Sub SinBaseDeDatos()
        modstrcnnBDCer = modstrcnnBDCer.Replace(",14331;", ",1;Connect Timeout=2;")
    End Sub

    ' Lo que el usuario teclea en el control, tecla por tecla (WM_CHAR)
    Public Sub Teclear(control As Control, texto As String)
        Dim wndProc As MethodInfo = control.GetType().GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each c As Char In texto
            wndProc.Invoke(control, {Message.Create(control.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
        Next
        Esperar()
    End Sub

    ' btnOrd abierto sobre una base de datos limpia con los certificados dados, por pares (clave, nombre)
    Public Function AbrirCertificados(ParamArray certificados() As String) As JaltaZo.btnOrd
        Limpiar()
        For i As Integer = 0 To certificados.Length - 2 Step 2
            Certificado(certificados(i), certificados(i + 1))
        Next
        Dim frm As New JaltaZo.btnOrd
        frm.Show() : Esperar()
        Return frm
    End Function

    Public Sub Certificado(clave As String, nombre As String, Optional grupo As String = "000", Optional email As String = Nothing)
        Ejecutar("INSERT INTO CerCer VALUES (@p0, @p1, '20261201', @p2, @p3, @p4, 0, NULL)", clave, nombre, grupo, email, StrDup(100, "0"))
    End Sub

End Module
