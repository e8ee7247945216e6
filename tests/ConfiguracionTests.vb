Imports Microsoft.Win32

''' <summary>The settings window: first start, Grabar, language, start with Windows, Cerrar.</summary>
<Collection("EcoGetMail")>
Public Class ConfiguracionTests
    ''' <summary>
    ''' The same shared server fixture that BuzonTests receives.
    ''' </summary>
    Private ReadOnly servidor As Servidor

    Public Sub New(ByVal servidor As Servidor)
        Me.servidor = servidor
        CarpetaNueva()
    End Sub

    <Fact>
    Public Sub SinSetupElArranqueMuestraLaConfiguracion()
        ' Without setup.ini, no splash is shown, the tray icon exists, and the settings window
        ' stays visible.
        Dim frm As frmMain = Arrancar()
        Assert.Empty(Application.OpenForms.OfType(Of frmSplash)())
        Assert.NotNull(frm.Tray.Icon)
        Assert.True(frm.Visible)
    End Sub

    <Fact>
    Public Sub GrabarEscribeSetupYArrancaElReloj()
        Dim frm As frmMain = Arrancar()
        frm.txtPort.Text = "110"
        frm.txtLapso.Text = "7"
        ' Without a language chosen, Grabar shows a message in both languages and writes no file.
        Assert.Equal("Falta el idioma / Language missing", Mensaje(Sub() frm.btnGrabar.PerformClick()))
        Assert.False(File.Exists("setup.ini"))
        Llenar(frm, servidor.Puerto, 0)
        ' An empty port is rejected, and Datos and the file stay as they were before the click.
        frm.txtPort.Text = ""
        Dim antes As frmMain.UserMail = frmMain.Datos
        Assert.Equal("Puerto o minutos no válidos / Invalid port or minutes", Mensaje(Sub() frm.btnGrabar.PerformClick()))
        Assert.False(File.Exists("setup.ini"))
        Assert.Equal(antes, frmMain.Datos)

        ' Index 0 of the language box is "Español". With every field valid, Grabar writes
        ' setup.ini, copies the values into Datos, hides the window and starts the timer at 7 ×
        ' 60000 ms.
        Llenar(frm, servidor.Puerto, 0)
        frm.txtPathMail.Text = "/usr/bin/correo"
        frm.btnGrabar.PerformClick()
        Dim ini As String = File.ReadAllText("setup.ini")
        For Each valor As String In New String() {"[default]", "Español", "127.0.0.1", CStr(servidor.Puerto), "eco", "/usr/bin/correo"}
            Assert.Contains(valor, ini)
        Next
        Assert.Equal("Español", frmMain.Datos.Idioma)
        Assert.Equal(servidor.Puerto, frmMain.Datos.port)
        Assert.Equal("eco", frmMain.Datos.Password)
        Assert.Equal(7, frmMain.Datos.MinutosCheck)
        Assert.Equal("/usr/bin/correo", frmMain.Datos.PathMail)
        ' TimeOut is kept as text, so "1" comes back as "1".
        Assert.Equal("1", frmMain.Datos.TimeOut)
        Assert.False(frm.Visible)
        Assert.True(frm.RelojRevisa.Enabled)
        Assert.Equal(7 * 60000, frm.RelojRevisa.Interval)
    End Sub

    <Fact>
    Public Sub ElIdiomaRotulaLaVentanaYTrasGrabarElMenu()
        Dim frm As frmMain = Arrancar()
        ' Index 1 is English. Choosing it relabels the window at once, while the tray menu stays
        ' unchanged until Grabar.
        frm.cmbIdioma.SelectedIndex = 1
        Assert.Equal("POP3 Server", frm.lblServidor.Text)
        Assert.Equal("Save", frm.btnGrabar.Text)
        frm.cmbIdioma.SelectedIndex = 0
        Assert.Equal("Servidor POP3", frm.lblServidor.Text)
        Assert.Equal("Actualizar", frm.MenuPopUp.MenuItems(0).Text)

        Llenar(frm, servidor.Puerto, 1)
        frm.btnGrabar.PerformClick()
        ' The menu has six items in this order; MenuItems(2) is "Read Subjects".
        Assert.Equal(New String() {"Refresh", "Open E-Mail", "Read Subjects", "Config Account", "Buy", "Close"}, _
                     frm.MenuPopUp.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text).ToArray())
    End Sub

    <Fact>
    Public Sub CargarAlInicioEscribeYBorraElValorDeRun()
        ' The Run key is created first, so ValorDeRun's OpenSubKey finds it even on a fresh
        ' registry.
        Registry.CurrentUser.CreateSubKey("SOFTWARE\MICROSOFT\WINDOWS\CURRENTVERSION\RUN").Close()
        Dim frm As frmMain = Arrancar()
        Llenar(frm, servidor.Puerto, 0)
        frm.chkStartup.Checked = True
        frm.btnGrabar.PerformClick()
        Assert.Equal(Application.StartupPath & "\EcoGetMail.exe", ValorDeRun())

        ' Opening the settings, unchecking and saving again removes the value.
        frm.mnuConfig.PerformClick()
        frm.chkStartup.Checked = False
        frm.btnGrabar.PerformClick()
        Assert.Null(ValorDeRun())
        ' Saved unchecked again, with no value left to delete, it still saves and hides.
        frm.mnuConfig.PerformClick()
        ' Saving unchecked when there is no value left must not fail; the window still hides.
        frm.btnGrabar.PerformClick()
        Assert.False(frm.Visible)
    End Sub

    Private Function ValorDeRun() As Object
        ' GetValue returns Nothing when the value is absent.
        Using run As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\MICROSOFT\WINDOWS\CURRENTVERSION\RUN")
            Return run.GetValue("EcoGetMail")
        End Using
    End Function

    <Fact>
    Public Sub CerrarOcultaLaVentana()
        Dim frm As frmMain = Arrancar()
        ' The window's Cerrar button only hides the window; the process keeps running.
        frm.btnCerrarVentana.PerformClick()
        Assert.False(frm.Visible)
    End Sub
End Class
