Imports System.ComponentModel

''' <summary>The other tray menu items: open the mail program, settings, buy, close.</summary>
<Collection("EcoGetMail")>
Public Class MenuTests
    Private ReadOnly servidor As Servidor
    ''' <summary>
    ''' CarpetaNueva runs in the field initializer, and xUnit makes a new instance for each test, so
    ''' each test has its own folder; carpeta keeps that folder's path for the script.
    ''' </summary>
    Private ReadOnly carpeta As String = CarpetaNueva()

    Public Sub New(ByVal servidor As Servidor)
        Me.servidor = servidor
    End Sub

    <Fact>
    Public Sub AbrirEMailEjecutaElProgramaElegido()
        Dim programa As String = Path.Combine(carpeta, "correo.sh")
        ' The script creates "abierto" when run, which proves the program was launched.
        File.WriteAllText(programa, "#!/bin/sh" & vbLf & "touch " & carpeta & "/abierto" & vbLf)
        Correr("chmod", "+x " & programa)
        EscribirSetup("eco", "eco", servidor.Puerto, "English")
        Dim frm As frmMain = Arrancar()
        ' setup.ini has an empty PathMail here, so the item shows an error.
        Assert.Equal("Could not open the mail program", Mensaje(Sub() frm.mnuAbrirMail.PerformClick()))
        Dim elegido As Boolean = False
        ' Buscar opens the file dialog modally. The timer callback types the path and presses Open
        ' through the dialog's private controls, and elegido makes it do this only once, because
        ' ticks keep coming until the dialog closes.
        ConDialogo(Sub() frm.btnBuscar.PerformClick(), _
                   Sub()
                       If elegido Then Return
                       elegido = True
                       CType(Campo(GetType(FileDialog), frm.Programa, "fileNameComboBox"), ComboBox).Text = programa
                       CType(Campo(GetType(FileDialog), frm.Programa, "openSaveButton"), Button).PerformClick()
                   End Sub)
        Assert.Equal(programa, frm.txtPathMail.Text)

        Llenar(frm, servidor.Puerto, 0)
        ' After saving, the item launches the script without waiting for it, so the test polls up
        ' to 50 × 100 ms for the file.
        frm.btnGrabar.PerformClick()
        frm.mnuAbrirMail.PerformClick()
        Dim espera As Integer = 0
        While Not File.Exists(Path.Combine(carpeta, "abierto")) AndAlso espera < 50
            Threading.Thread.Sleep(100)
            espera += 1
        End While
        Assert.True(File.Exists(Path.Combine(carpeta, "abierto")))
    End Sub

    <Fact>
    Public Sub ConfigurarCuentaMuestraLoGuardadoEnSuIdioma()
        EscribirSetup("eco", "eco", servidor.Puerto, "English")
        Dim frm As frmMain = Arrancar()
        ' These changes are not saved; Config Account refills the window from the stored data and
        ' relabels it in the stored language.
        frm.cmbIdioma.SelectedIndex = 0
        frm.txtServidor.Text = ""
        frm.Visible = False
        frm.mnuConfig.PerformClick()
        Assert.True(frm.Visible)
        Assert.Equal("127.0.0.1", frm.txtServidor.Text)
        Assert.Equal(CStr(servidor.Puerto), frm.txtPort.Text)
        Assert.Equal("eco", frm.txtUsuario.Text)
        Assert.Equal("eco", frm.txtClave.Text)
        Assert.Equal("5", frm.txtLapso.Text)
        Assert.Equal("1", frm.txtTimeOut.Text)
        Assert.Equal("English", frm.cmbIdioma.SelectedItem)
        Assert.Equal("POP3 Server", frm.lblServidor.Text)
    End Sub

    <Fact>
    Public Sub ComprarEncuentraSuPaginaJuntoAlPrograma()
        Dim frm As frmMain = Arrancar()
        ' The assembly folder becomes the working folder, so the relative name "buy.html" resolves
        ' next to the program.
        Environment.CurrentDirectory = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
        Assert.Contains("Buy", File.ReadAllText("buy.html"))
        ' Under Mono the page is found but not handed to a browser (Access denied); a missing page
        ' fails with error 2, "Cannot find the specified file".
        Dim fallo As Exception = Record.Exception(Sub() Invocar(frm, "mnuComprar_Click", frm.mnuComprar, EventArgs.Empty))
        ' Only error 2, a missing file, fails the test; any other failure to open the page is
        ' accepted.
        If fallo IsNot Nothing Then Assert.NotEqual(2, CType(fallo.InnerException, Win32Exception).NativeErrorCode)
    End Sub

    <Fact>
    Public Sub CerrarOcultaElIconoYTerminaElPrograma()
        ' Hijo runs in its own process, because Cerrar ends the process it runs in. The quotes
        ' keep a path with spaces as one argument.
        Dim inicio As New ProcessStartInfo("mono", """" & GetType(Hijo).Assembly.Location & """")
        inicio.UseShellExecute = False
        inicio.RedirectStandardOutput = True
        Dim proceso As Process = Process.Start(inicio)
        ' All output is read before WaitForExit, so a full pipe cannot block the child.
        Dim salida As String = proceso.StandardOutput.ReadToEnd()
        proceso.WaitForExit()
        ' "sigue" must not appear, which shows that PerformClick never returned; the ProcessExit
        ' text shows the icon was already hidden.
        Assert.Equal("Tray.Visible=False", salida)
        Assert.Equal(0, proceso.ExitCode)
    End Sub
End Class
