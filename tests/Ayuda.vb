Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' What the tests share: a working folder for setup.ini, frmMain started as the program starts it,
''' its private members, modal dialogs, and a dovecot POP3 server on 127.0.0.1.
''' </summary>
Module Ayuda

    ''' <summary>A new empty working folder, where frmMain reads and writes setup.ini.</summary>
    Function CarpetaNueva() As String
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(carpeta)
        Environment.CurrentDirectory = carpeta
        Return carpeta
    End Function

    Sub EscribirSetup(ByVal usuario As String, ByVal clave As String, ByVal puerto As Integer, ByVal idioma As String)
        File.WriteAllLines("setup.ini", New String() {"[default]", "Idioma=" & idioma, "Username=" & usuario, _
            "Password=" & clave, "host=127.0.0.1", "port=" & puerto, "MinutosCheck=5", "PathMail=", "TimeOut=1"})
    End Sub

    ''' <summary>Show raises Load, as at the program's start: splash, icons, then Login.</summary>
    Function Arrancar() As frmMain
        Dim frm As New frmMain
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Types an account into the settings window, as a user does before Grabar.</summary>
    Sub Llenar(ByVal frm As frmMain, ByVal puerto As Integer, ByVal idioma As Integer)
        frm.cmbIdioma.SelectedIndex = idioma
        frm.txtServidor.Text = "127.0.0.1"
        frm.txtPort.Text = CStr(puerto)
        frm.txtUsuario.Text = "eco"
        frm.txtClave.Text = "eco"
        frm.txtLapso.Text = "7"
        frm.txtTimeOut.Text = "1"
    End Sub

    Sub Invocar(ByVal frm As frmMain, ByVal metodo As String, ByVal ParamArray argumentos() As Object)
        GetType(frmMain).GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, argumentos)
    End Sub

    Function Campo(ByVal tipo As Type, ByVal objeto As Object, ByVal nombre As String) As Object
        Return tipo.GetField(nombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objeto)
    End Function

    ''' <summary>Runs accion, which shows a modal dialog; respuesta runs every 200 ms until accion returns.</summary>
    Sub ConDialogo(ByVal accion As Action, ByVal respuesta As Action)
        Dim reloj As New Timer
        reloj.Interval = 200
        AddHandler reloj.Tick, Sub() respuesta()
        reloj.Start()
        accion()
        reloj.Stop()
    End Sub

    ''' <summary>Runs accion and returns the text of the message box it shows (Nothing if none), closing it.</summary>
    Function Mensaje(ByVal accion As Action) As String
        Dim texto As String = Nothing
        ConDialogo(accion, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       texto = CStr(Campo(f.GetType(), f, "msgbox_text"))
                                       f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                   End If
                               Next
                           End Sub)
        Return texto
    End Function

    ''' <summary>The tray icon's pixels as text, to compare two drawings.</summary>
    Function Pixeles(ByVal frm As frmMain) As String
        Dim imagen As Bitmap = frm.Tray.Icon.ToBitmap()
        Dim texto As New System.Text.StringBuilder
        For y As Integer = 0 To imagen.Height - 1
            For x As Integer = 0 To imagen.Width - 1
                texto.Append(imagen.GetPixel(x, y).ToArgb()).Append(","c)
            Next
        Next
        Return texto.ToString()
    End Function

    ''' <summary>EscribirEnTray's own drawing of texto, to compare with what a count drew.</summary>
    Function Dibujo(ByVal frm As frmMain, ByVal texto As String) As String
        Invocar(frm, "EscribirEnTray", texto)
        Return Pixeles(frm)
    End Function

    Function PuertoLibre() As Integer
        Dim libre As New TcpListener(IPAddress.Loopback, 0)
        libre.Start()
        PuertoLibre = CType(libre.LocalEndpoint, IPEndPoint).Port
        libre.Stop()
    End Function

    Sub Correr(ByVal programa As String, ByVal argumentos As String)
        Process.Start(New ProcessStartInfo(programa, argumentos) With {.UseShellExecute = False}).WaitForExit()
    End Sub
End Module

''' <summary>Debian's dovecot on a free port of 127.0.0.1, with the accounts that pop3-server.sh makes.</summary>
Public Class Servidor
    Implements IDisposable

    Public ReadOnly Puerto As Integer = PuertoLibre()
    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Correr("sh", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pop3-server.sh") & " " & carpeta & " " & Puerto)
        For intento As Integer = 1 To 50
            Try
                Using cliente As New TcpClient("127.0.0.1", Puerto)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Correr("doveadm", "-c " & carpeta & "/dovecot.conf stop")
    End Sub
End Class

<CollectionDefinition("EcoGetMail")>
Public Class ColeccionEcoGetMail
    Implements ICollectionFixture(Of Servidor)
End Class
