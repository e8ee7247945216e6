' The form is both a tray mail counter for one POP3 account and that account's settings window. On
' load it hides itself, shows a splash dialog and calls Login. Login shows the form for setup when
' setup.ini is absent. Otherwise it loads the shared Datos settings, translates the labels, starts
' the check timer and draws the first count. Timer ticks, a left click on the tray icon and the
' refresh menu item each make a new Pop3 object, connect through ConectarPOP and redraw the tray
' icon with EscribirEnTray. Saving writes Datos to setup.ini, reads it back, updates the startup
' entry and runs Login again.
Imports System.ComponentModel
Imports pop3
Imports pop3.Mail.Pop
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Text
Imports Microsoft.Win32
Imports System.Threading
Imports System.Configuration.Install

Public Class frmMain


    ''' <summary>
    ''' Holds one account's settings as written and read by AgregarConfiguracion and
    ''' LeerConfiguracion. Port and MinutosCheck are parsed to Integer on save, while TimeOut keeps
    ''' the text as typed. Idioma is only ever compared with "English", so any other value selects
    ''' the Spanish texts.
    ''' </summary>
    Structure UserMail
        Dim Idioma As String
        Dim NombreCuenta As String
        Dim Username As String
        Dim Password As String
        Dim host As String
        Dim port As Integer
        Dim MinutosCheck As Integer
        Dim PathMail As String
        Dim TimeOut As String
    End Structure

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "SubsNGuts"
    ''' <summary>
    ''' Shared, so every handler and every instance sees the settings last loaded or saved. Until
    ''' Login or a save fills it, its fields hold their default values, and ConectarPOP copies
    ''' whatever is there.
    ''' </summary>
    Public Shared Datos As UserMail
    Private Directory As System.IO.Directory
    Public cantMails As Integer
    ''' <summary>
    ''' The icon handle the tray shows, released when the next count is drawn.
    ''' </summary>
    Private IconoDibujado As IntPtr
    ''' <summary>
    ''' Windows API that frees an icon handle made by GetHicon. EscribirEnTray calls it on the
    ''' previous handle each time it draws a new count.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean

    Function Base64(ByVal input As String) As String
        Dim buffer As [Byte]() = Encoding.ASCII.GetBytes(input)
        Return input
    End Function
    Private Sub SetearIcons()
        ' The first image in Iconos becomes both the window icon and the tray icon, and it stays
        ' until the first count is drawn.
        Me.Icon = System.Drawing.Icon.FromHandle(CType(Me.Iconos.Images(0), System.Drawing.Bitmap).GetHicon)
        Me.Tray.Icon = Me.Icon
    End Sub
    Private Sub Login()
        ' Dir returns an empty string when setup.ini is not found in the current directory, so a
        ' first run opens the form for setup instead of connecting.
        If Dir("setup.ini") = "" Then 'Va a mostrar la config
            MostrarConfig()
        Else
            ObtenerDatos()
            Try
                ' GetCantMails rethrows its errors so they reach the message box here. The timer
                ' has already been enabled by ObtenerDatos, so later ticks still try again.
                GetCantMails()
            Catch ex As Exception
                If Datos.Idioma = "English" Then
                    MsgBox("Could not connect to server", MsgBoxStyle.Critical, "EcoCheckMail")
                Else
                    MsgBox("No se pudo conectar al servidor", MsgBoxStyle.Critical, "EcoCheckMail")
                End If
            End Try
        End If
    End Sub
    Private Sub MostrarConfig()
        Me.Show()
        Me.Activate()
    End Sub
    Private Sub ObtenerDatos()
        Datos = LeerConfiguracion("setup.ini")
        SetearIdiomaConfig(Datos.Idioma)
        ' Minutes are converted to milliseconds, so 5 gives 300000. The timer rejects an interval
        ' below 1, so 0 minutes or less checks every minute. Above 35791 minutes the Integer product
        ' overflows.
        Me.RelojRevisa.Interval = (Math.Max(Datos.MinutosCheck, 1) * 60000)
        Me.RelojRevisa.Enabled = True
    End Sub
    ''' <summary>
    ''' Only relabels the form's own controls, for when the language combo changes while the form is
    ''' open. Index 1 stands for English and index 0 for Spanish, here and in mnuConfig_Click.
    ''' Setting the index to the value it already has raises no further SelectedIndexChanged, so the
    ''' nested call stops after one pass.
    ''' </summary>
    Private Sub SetearIdioma(ByVal idioma As String)
        If idioma = "English" Then
            Me.cmbIdioma.SelectedIndex = 1
            Me.lblServidor.Text = _
            "POP3 Server"
            Me.lblPuerto.Text = "POP3 Port"
            Me.lblUsuario.Text = "Username"
            Me.lblPass.Text = "Password"
            Me.lblRevisarTick.Text = "Check every"
            Me.lblMinutos.Text = "minutes"
            Me.lblProg.Text = "Open E-mail with"
            Me.lblTimeout.Text = "Timeout delay"
            Me.lblTimeout2.Text = "seconds (0 = wait neccesary time). For fast connections, it is recommended 1 second."
            Me.btnGrabar.Text = "Save"
            Me.btnCerrarVentana.Text = "Close"
            Me.Text = "EcoGetMail v0.2 - Configuration"
        Else
            Me.cmbIdioma.SelectedIndex = 0
            Me.lblServidor.Text = "Servidor POP3"
            Me.lblPuerto.Text = "Puerto POP3"
            Me.lblUsuario.Text = "Usuario"
            Me.lblPass.Text = "Contraseña"
            Me.lblRevisarTick.Text = "Revisar cada"
            Me.lblMinutos.Text = "minutos"
            Me.lblProg.Text = "Abrir E-Mail con"
            Me.lblTimeout.Text = "Tiempo de espera"
            Me.lblTimeout2.Text = "segundos (0 = espera el tiempo necesario). Para conexiones rápidas, se recomienda 1 seg."
            Me.btnGrabar.Text = "Grabar"
            Me.btnCerrarVentana.Text = "Cerrar"
            Me.Text = "EcoGetMail v0.2 - Configuración"
        End If
    End Sub
    ''' <summary>
    ''' Does the same relabelling as SetearIdioma and also renames the six tray menu items by
    ''' position 0 to 5. The menu's item order must therefore match this list, and a menu with fewer
    ''' items would throw here.
    ''' </summary>
    Private Sub SetearIdiomaConfig(ByVal idioma As String)
        If idioma = "English" Then
            Me.cmbIdioma.SelectedIndex = 1
            Me.lblServidor.Text = "POP3 Server"
            Me.lblPuerto.Text = "POP3 Port"
            Me.lblUsuario.Text = "Username"
            Me.lblPass.Text = "Password"
            Me.lblRevisarTick.Text = "Check every"
            Me.lblMinutos.Text = "minutes"
            Me.lblProg.Text = "Open E-mail with"
            Me.lblTimeout.Text = "Timeout delay"
            Me.lblTimeout2.Text = "seconds (0 = wait neccesary time). For fast connections, it is recommended 1 second."

            Me.btnGrabar.Text = "Save"
            Me.btnCerrarVentana.Text = "Close"
            Me.Text = "EcoGetMail v0.2 - Configuration"
            Me.MenuPopUp.MenuItems(0).Text = "Refresh"
            Me.MenuPopUp.MenuItems(1).Text = "Open E-Mail"
            Me.MenuPopUp.MenuItems(2).Text = "Read Subjects"
            Me.MenuPopUp.MenuItems(3).Text = "Config Account"
            Me.MenuPopUp.MenuItems(4).Text = "Buy"
            Me.MenuPopUp.MenuItems(5).Text = "Close"

        Else
            Me.cmbIdioma.SelectedIndex = 0
            Me.lblServidor.Text = "Servidor POP3"
            Me.lblPuerto.Text = "Puerto POP3"
            Me.lblUsuario.Text = "Usuario"
            Me.lblPass.Text = "Contraseña"
            Me.lblRevisarTick.Text = "Revisar cada"
            Me.lblMinutos.Text = "minutos"
            Me.lblProg.Text = "Abrir E-Mail con"
            Me.lblTimeout.Text = "Tiempo de espera"
            Me.lblTimeout2.Text = "segundos (0 = espera el tiempo necesario). Para conexiones rápidas, se recomienda 1 seg."

            Me.btnGrabar.Text = "Grabar"
            Me.btnCerrarVentana.Text = "Cerrar"
            Me.Text = "EcoGetMail v0.2 - Configuración"
            Me.MenuPopUp.MenuItems(0).Text = "Actualizar"
            Me.MenuPopUp.MenuItems(1).Text = "Abrir E-Mail"
            Me.MenuPopUp.MenuItems(2).Text = "Leer Asuntos"
            Me.MenuPopUp.MenuItems(3).Text = "Configurar Cuenta"
            Me.MenuPopUp.MenuItems(4).Text = "Comprar"
            Me.MenuPopUp.MenuItems(5).Text = "Cerrar"

        End If
    End Sub



    ''' <summary>
    ''' Used by Login for the first count. When Connect fails, ConectarPOP returns False and nothing
    ''' is drawn or thrown, so the tray keeps its previous icon.
    ''' </summary>
    Private Sub GetCantMails()
        Dim objPop As New pop3.Mail.Pop.Pop3
        Try
            If ConectarPOP(objPop) Then
                objPop.GetAccountStat()
                ' Counts from 0 to 20 are drawn as digits, so 7 messages show "7". A count of 21
                ' or more shows the word Buy instead.
                If objPop.MessageCount <= 20 Then
                    EscribirEnTray(CStr(objPop.MessageCount))
                Else
                    EscribirEnTray("Buy")
                End If
                objPop.Close()
            End If
        Catch ex As Exception
            ' The connection is closed before Login tells of the error.
            objPop.Close()
            Throw
        End Try
        objPop = Nothing
    End Sub

    Private Sub btnCerrarVentana_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrarVentana.Click
        ' Hiding instead of closing keeps the form alive, together with the tray icon and the
        ' timer.
        Me.Visible = False
    End Sub
    ''' <summary>
    ''' The digits are drawn into a 16 by 16 bitmap with the Tipografia font. The word Buy is drawn
    ''' into a 32 by 16 bitmap with Tipografia2. The y offset of -2 moves the text up two pixels.
    ''' The handle made by GetHicon outlives the disposed bitmap, brush and graphics, and it is
    ''' freed only by DestroyIcon on the next call.
    ''' </summary>
    Private Sub EscribirEnTray(ByVal texto As String)
        If texto <> "Buy" Then
            Dim myImage As New Bitmap(16, 16)
            Dim myBrush As New SolidBrush(Me.Tipografia.Color)
            Dim myGraphics As System.Drawing.Graphics = Graphics.FromImage(myImage)
            myGraphics.DrawString(texto, Me.Tipografia.Font, myBrush, 0, -2)
            Dim IconHandle As IntPtr = myImage.GetHicon
            Dim myIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(IconHandle)
            Me.Tray.Icon = myIcon
            myGraphics.Dispose()
            myBrush.Dispose()
            myImage.Dispose()
        Else
            Dim myImage As New Bitmap(32, 16)
            Dim myBrush As New SolidBrush(Me.Tipografia.Color)
            Dim myGraphics As System.Drawing.Graphics = Graphics.FromImage(myImage)
            myGraphics.DrawString(texto, Me.Tipografia2.Font, myBrush, 0, -2)
            Dim IconHandle As IntPtr = myImage.GetHicon
            Dim myIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(IconHandle)
            Me.Tray.Icon = myIcon
            myGraphics.Dispose()
            myBrush.Dispose()
            myImage.Dispose()
        End If
        ' The icon drawn before is destroyed now that the tray shows this one (user32 is Windows' own).
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(IconoDibujado)
        ' Kept so that the next call can free this handle once a newer icon replaces it.
        IconoDibujado = Me.Tray.Icon.Handle
    End Sub

    ''' <summary>
    ''' Lists one row per message on the server and shows the rows in a frmListSubjects window,
    ''' without making it modal. Any error closes the connection silently, and then no list appears.
    ''' </summary>
    Private Sub mnuSubjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSubjects.Click
        Dim objheader As Pop3Message
        Dim objPop As New pop3.Mail.Pop.Pop3

        Try
            If ConectarPOP(objPop) Then
                objPop.GetAccountStat()
                Dim Subjects As New frmListSubjects
                Dim x As Integer
                Dim dttMensajes As New DataTable
                dttMensajes.TableName = "Mensajes"
                ' Columns added by name alone hold strings, so nro and Fecha are stored as text.
                dttMensajes.Columns.Add("nro")
                dttMensajes.Columns.Add("Fecha")
                dttMensajes.Columns.Add("De")
                dttMensajes.Columns.Add("Subject")

                Dim drwVarios As DataRow
                ' POP3 numbers messages from 1. Each header is fetched in a separate request, and
                ' a mailbox with no messages gives an empty table.
                For x = 1 To objPop.MessageCount
                    objheader = objPop.GetMessageHeader(x)
                    drwVarios = dttMensajes.NewRow
                    drwVarios("nro") = x
                    drwVarios("Fecha") = TimeStamp2DateTime(objheader.Timestamp)
                    drwVarios("De") = objheader.FromAddress
                    drwVarios("Subject") = objheader.Subject
                    dttMensajes.Rows.Add(drwVarios)
                Next
                Subjects.Insertar(dttMensajes)
                Subjects.Visible = True
                objPop.Close()
            End If
        Catch ex As Exception
            objPop.Close()
        End Try
        objPop = Nothing
    End Sub

    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so the window does not respond while the
    ''' server is contacted.
    ''' </summary>
    Private Sub RelojRevisa_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelojRevisa.Tick
        Dim objPop As New pop3.Mail.Pop.Pop3
        Try
            If ConectarPOP(objPop) Then
                objPop.GetAccountStat()
                If objPop.MessageCount <= 20 Then
                    EscribirEnTray(CStr(objPop.MessageCount))
                Else
                    EscribirEnTray("Buy")
                End If
                objPop.Close()
            End If
        Catch ex As Exception
            ' A refused login or a dropped connection leaves the count as it is, as an unreachable
            ' server does.
            objPop.Close()
        End Try
        objPop = Nothing
    End Sub

    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        ' Only an OK result replaces the path, so cancelling keeps the text already in the box.
        If Me.Programa.ShowDialog() = DialogResult.OK Then
            Me.txtPathMail.Text = Me.Programa.FileName
        End If
    End Sub

    Private Sub mnuAbrirMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbrirMail.Click
        Try
            ' Shell treats the stored path as a command line. A path that cannot be started raises
            ' an exception, which is caught below.
            Shell(Datos.PathMail, AppWinStyle.MaximizedFocus)
        Catch ex As Exception
            If Datos.Idioma = "English" Then
                MsgBox("Could not open the mail program", MsgBoxStyle.Critical, "EcoCheckMail")
            Else
                MsgBox("No se pudo abrir el programa de correo", MsgBoxStyle.Critical, "EcoCheckMail")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Refills every field from Datos, so edits left unsaved from an earlier opening are discarded.
    ''' Setting cmbIdioma also relabels the form through SelectedIndexChanged.
    ''' </summary>
    Private Sub mnuConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfig.Click
        Me.Visible = True
        Me.txtServidor.Text = Datos.host
        Me.txtPort.Text = CStr(Datos.port)
        Me.txtUsuario.Text = Datos.Username
        Me.txtClave.Text = Datos.Password
        Me.txtLapso.Text = CStr(Datos.MinutosCheck)
        Me.txtPathMail.Text = Datos.PathMail
        Me.txtTimeOut.Text = Datos.TimeOut
        If Datos.Idioma = "English" Then
            Me.cmbIdioma.SelectedIndex = 1
        Else
            Me.cmbIdioma.SelectedIndex = 0
        End If
        Me.Activate()
    End Sub

    Private Sub mnuCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCerrar.Click
        ' End stops the process at once without running the form's closing events, so the tray
        ' icon is hidden first or it would linger in the notification area.
        Me.Tray.Visible = False
        End
    End Sub

    Private Sub Tray_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tray.MouseUp
        ' Only the left button refreshes the count here; other buttons do nothing in this handler.
        If e.Button = MouseButtons.Left Then
            Dim objPop As New pop3.Mail.Pop.Pop3
            Try
                If ConectarPOP(objPop) Then
                    objPop.GetAccountStat()
                    If objPop.MessageCount <= 20 Then
                        EscribirEnTray(CStr(objPop.MessageCount))
                    Else
                        EscribirEnTray("Buy")
                    End If
                    objPop.Close()
                End If
            Catch ex As Exception
                objPop.Close()
            End Try
            objPop = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Copies the account settings from Datos into the Pop3 object. The result is set from Connect
    ''' alone, before Login runs, and any exception from Login goes to the caller's Catch, which
    ''' closes the connection.
    ''' </summary>
    Private Function ConectarPOP(ByRef obj As pop3.Mail.Pop.Pop3) As Boolean
        obj.Username = Datos.Username
        obj.Password = Datos.Password
        obj.Host = Datos.host
        obj.Port = Datos.port
        If obj.Connect Then
            ConectarPOP = True
            obj.Login()
        Else
            ConectarPOP = False
        End If
    End Function
    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        ' Port and minutes are checked before any field of Datos changes, as CInt below would throw.
        If Not IsNumeric(Me.txtPort.Text) Or Not IsNumeric(Me.txtLapso.Text) Then
            MsgBox("Puerto o minutos no válidos / Invalid port or minutes")
            Exit Sub
        End If
        ' SelectedItem is Nothing when no language is chosen, and calling ToString on it throws,
        ' which the Catch turns into a message.
        Try
            Datos.Idioma = Me.cmbIdioma.SelectedItem.ToString
        Catch ex As Exception
            MsgBox("Falta el idioma / Language missing")
            Exit Sub
        End Try

        ' Only one account is kept, so its name is always "default".
        Datos.NombreCuenta = "default"
        Datos.host = Me.txtServidor.Text
        Datos.port = CInt(Me.txtPort.Text)
        Datos.Username = Me.txtUsuario.Text
        Datos.Password = Me.txtClave.Text
        Datos.MinutosCheck = CInt(Me.txtLapso.Text)
        Datos.PathMail = Me.txtPathMail.Text
        Datos.TimeOut = Me.txtTimeOut.Text
        ' The file is written and then read back, so Datos holds exactly what setup.ini yields.
        ' Login then reads the file again to apply the language and interval and to check the
        ' count, so the save has to come first.
        AgregarConfiguracion(Datos, "setup.ini")
        Datos = LeerConfiguracion("setup.ini")
        SetearInicio(Me.chkStartup.Checked)
        Me.Login()
        Me.Visible = False
    End Sub
    ''' <summary>
    ''' True writes the startup value under the current user's Run key; False removes it.
    ''' </summary>
    Private Sub SetearInicio(ByVal inicio As Boolean)
        If inicio Then
            ' The stored path is the program's folder plus EcoGetMail.exe. It is written under
            ' the current user's Run key.
            Dim ruta As String = Application.StartupPath & "\EcoGetMail.exe"

            Registry.CurrentUser. _
                   OpenSubKey("SOFTWARE\MICROSOFT\WINDOWS\CURRENTVERSION\RUN", True).SetValue( _
            "EcoGetMail", ruta)
        Else
            ' DeleteValue throws when the value is absent. The empty Catch lets the entry be
            ' removed more than once without error.
            Try
                Registry.CurrentUser. _
                          OpenSubKey("SOFTWARE\MICROSOFT\WINDOWS\CURRENTVERSION\RUN", True).DeleteValue("EcoGetMail")
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Also raised when SetearIdioma, SetearIdiomaConfig or mnuConfig_Click set SelectedIndex from
    ''' code.
    ''' </summary>
    Private Sub cmbIdioma_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIdioma.SelectedIndexChanged
        Me.SetearIdioma(Me.cmbIdioma.SelectedItem.ToString)
    End Sub

    ''' <summary>
    ''' The splash dialog is modal, so the icons are set and Login runs only after it closes. The
    ''' tray therefore has an image before any count is drawn. Login may show the form for setup
    ''' before ShowInTaskbar is turned off.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Hide()
        Dim objfrmsplash As New frmSplash
        objfrmsplash.ShowDialog()
        Me.SetearIcons()
        Me.Login()
        Me.ShowInTaskbar = False
    End Sub

    Private Sub mnuComprar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComprar.Click
        ' The relative name is resolved against the current directory and opened with whatever
        ' program the shell associates with the file type.
        System.Diagnostics.Process.Start("buy.html")
    End Sub

    ''' <summary>
    ''' Follows the same steps as the timer tick, for an on-demand refresh from the tray menu.
    ''' </summary>
    Private Sub mnuActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActualizar.Click
        Dim objPop As New pop3.Mail.Pop.Pop3
        Try
            If ConectarPOP(objPop) Then
                objPop.GetAccountStat()
                If objPop.MessageCount <= 20 Then
                    EscribirEnTray(CStr(objPop.MessageCount))
                Else
                    EscribirEnTray("Buy")
                End If
                objPop.Close()
            End If
        Catch ex As Exception
            ' A refused login or a dropped connection leaves the count as it is, as an unreachable
            ' server does.
            objPop.Close()
        End Try
        objPop = Nothing
    End Sub

#End Region

End Class
