''' <summary>The mailbox jobs against dovecot: the count in the tray, refresh, subjects, errors.</summary>
<Collection("EcoGetMail")>
Public Class BuzonTests
    ''' <summary>
    ''' The server from the "EcoGetMail" collection fixture, which xUnit creates once and shares
    ''' with every test class in that collection.
    ''' </summary>
    Private ReadOnly servidor As Servidor

    Public Sub New(ByVal servidor As Servidor)
        Me.servidor = servidor
        ' Each test starts in a new empty folder, so no setup.ini is left over from an earlier
        ' test.
        CarpetaNueva()
    End Sub

    ''' <summary>
    ''' frmMain.Datos is reached through the type, so it is shared, and the next check uses this
    ''' account. The test accounts use the user name as the password.
    ''' </summary>
    Private Sub Cuenta(ByVal usuario As String)
        frmMain.Datos.Username = usuario
        frmMain.Datos.Password = usuario
    End Sub

    <Fact>
    Public Sub ConSetupElArranqueCuentaLosMensajes()
        EscribirSetup("eco", "eco", servidor.Puerto, "English")
        Dim frm As frmMain = Arrancar()
        Assert.Equal("POP3 Server", frm.lblServidor.Text)
        Assert.Equal("Read Subjects", frm.MenuPopUp.MenuItems(2).Text)
        Assert.True(frm.RelojRevisa.Enabled)
        ' The timer interval is in milliseconds, so 5 minutes is 300000.
        Assert.Equal(5 * 60000, frm.RelojRevisa.Interval)
        Dim icono As String = Pixeles(frm)
        ' The icon is compared with EscribirEnTray's own drawing of "3", not with a fixed image,
        ' so the test does not depend on the fonts installed.
        Assert.Equal(Dibujo(frm, "3"), icono)

        ' A stored interval of 0 minutes still starts, checking every minute.
        File.WriteAllText("setup.ini", File.ReadAllText("setup.ini").Replace("MinutosCheck=5", "MinutosCheck=0"))
        ' A stored interval of 0 gives a 60000 ms interval, and the count drawn is unchanged.
        frm = Arrancar()
        Assert.Equal(60000, frm.RelojRevisa.Interval)
        Assert.Equal(icono, Pixeles(frm))
    End Sub

    <Fact>
    Public Sub ClicMenuYRelojCuentanDeNuevoHasta20ConNumero()
        EscribirSetup("veinte", "veinte", servidor.Puerto, "Español")
        Dim frm As frmMain = Arrancar()
        Dim icono As String = Pixeles(frm)
        Assert.Equal(Dibujo(frm, "20"), icono)

        Cuenta("llena")
        ' The left click counts again. For the account "llena", the test expects the icon to read
        ' "Buy" and to stay 32 pixels wide.
        Invocar(frm, "Tray_MouseUp", frm.Tray, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        icono = Pixeles(frm)
        Assert.Equal(32, frm.Tray.Icon.Width)
        Assert.Equal(Dibujo(frm, "Buy"), icono)

        Cuenta("eco")
        Invocar(frm, "Tray_MouseUp", frm.Tray, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        Assert.Equal(32, frm.Tray.Icon.Width)

        ' The Refresh item counts again, which brings back the drawing of "3" for "eco".
        frm.mnuActualizar.PerformClick()
        icono = Pixeles(frm)
        Assert.Equal(Dibujo(frm, "3"), icono)

        Cuenta("llena")
        ' A timer tick also counts again; here the test only checks that the icon keeps its width.
        Invocar(frm, "RelojRevisa_Tick", frm.RelojRevisa, EventArgs.Empty)
        Assert.Equal(32, frm.Tray.Icon.Width)
    End Sub

    <Fact>
    Public Sub LeerAsuntosListaCadaMensaje()
        EscribirSetup("eco", "eco", servidor.Puerto, "Español")
        Dim frm As frmMain = Arrancar()
        frm.mnuSubjects.PerformClick()
        ' Last is used because each click opens a new list, and lists from earlier clicks may
        ' still be open.
        Dim lista As frmListSubjects = Application.OpenForms.OfType(Of frmListSubjects)().Last()
        Assert.True(lista.Visible)
        Assert.Equal(3, lista.grdMensajes.Rows.Count)
        Dim mensajes As DataTable = CType(lista.grdMensajes.DataSource, DataTable)
        For n As Integer = 1 To 3
            Dim fila As DataRow = mensajes.Rows(n - 1)
            Assert.Equal(CStr(n), fila("nro"))
            ' Message n is dated n minutes past 10:00 UTC, and the list shows it in local time.
            Assert.Equal(New DateTimeOffset(2026, 12, 14, 10, n, 0, TimeSpan.Zero).LocalDateTime, CDate(fila("Fecha")))
            Assert.Equal("remitente" & n & "@example.com", fila("De"))
            Assert.Equal("Asunto " & n, fila("Subject"))
        Next

        Cuenta("vacia")
        frm.mnuSubjects.PerformClick()
        ' An empty mailbox still opens a list, with no rows.
        Assert.Equal(0, Application.OpenForms.OfType(Of frmListSubjects)().Last().grdMensajes.Rows.Count)
    End Sub

    <Fact>
    Public Sub UnaClaveRechazadaAvisaEnElIdiomaGuardado()
        EscribirSetup("eco", "mala", servidor.Puerto, "English")
        ' With a rejected password, the message box appears in the language stored in setup.ini.
        ' Mensaje reads its text and closes it.
        Assert.Equal("Could not connect to server", Mensaje(Sub() Arrancar()))
        EscribirSetup("eco", "mala", servidor.Puerto, "Español")
        Assert.Equal("No se pudo conectar al servidor", Mensaje(Sub() Arrancar()))
    End Sub

    <Fact>
    Public Sub UnServidorInalcanzableOQueRechazaDejaLaCuentaComoEstaba()
        ' PuertoLibre returns a port that was just freed, so nothing listens there. The start then
        ' shows no message box, and the icon stays as it was.
        EscribirSetup("eco", "eco", PuertoLibre(), "Español")
        Dim frm As frmMain = Nothing
        Assert.Null(Mensaje(Sub() frm = Arrancar()))
        Dim icono As String = Pixeles(frm)
        frm.mnuActualizar.PerformClick()
        Assert.Equal(icono, Pixeles(frm))

        ' A server that answers with an error is handled on a tick, a click and each menu item.
        frmMain.Datos.port = servidor.Puerto
        ' Now the server answers but refuses the password. The tick, the click and both menu items
        ' must all leave the icon as it was.
        frmMain.Datos.Password = "mala"
        Invocar(frm, "RelojRevisa_Tick", frm.RelojRevisa, EventArgs.Empty)
        Invocar(frm, "Tray_MouseUp", frm.Tray, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        frm.mnuActualizar.PerformClick()
        frm.mnuSubjects.PerformClick()
        Assert.Equal(icono, Pixeles(frm))
    End Sub
End Class
