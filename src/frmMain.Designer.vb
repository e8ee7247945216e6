Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents lblTimeout As System.Windows.Forms.Label
    Friend WithEvents mnuCerrar As System.Windows.Forms.MenuItem
    Friend WithEvents lblProg As System.Windows.Forms.Label
    Friend WithEvents lblPuerto As System.Windows.Forms.Label
    Friend WithEvents cmbIdioma As System.Windows.Forms.ComboBox
    Friend WithEvents txtTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents txtClave As System.Windows.Forms.TextBox
    Friend WithEvents lblTimeout2 As System.Windows.Forms.Label
    Friend WithEvents chkStartup As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrarVentana As System.Windows.Forms.Button
    Friend WithEvents lblServidor As System.Windows.Forms.Label
    Friend WithEvents lblRevisarTick As System.Windows.Forms.Label
    Friend WithEvents mnuConfig As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbrirMail As System.Windows.Forms.MenuItem
    Friend WithEvents lblMinutos As System.Windows.Forms.Label
    Friend WithEvents imgVarias As System.Windows.Forms.ImageList
    Friend WithEvents txtPathMail As System.Windows.Forms.TextBox
    Friend WithEvents Programa As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuActualizar As System.Windows.Forms.MenuItem
    Friend WithEvents Tipografia As System.Windows.Forms.FontDialog
    Friend WithEvents RelojRevisa As System.Windows.Forms.Timer
    Friend WithEvents MenuPopUp As System.Windows.Forms.ContextMenu
    Friend WithEvents Iconos As System.Windows.Forms.ImageList
    Friend WithEvents Tray As System.Windows.Forms.NotifyIcon
    Friend WithEvents mnuSubjects As System.Windows.Forms.MenuItem
    Friend WithEvents mnuComprar As System.Windows.Forms.MenuItem
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    Friend WithEvents txtLapso As System.Windows.Forms.TextBox
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents txtServidor As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscar As System.Windows.Forms.Button
    Friend WithEvents Tipografia2 As System.Windows.Forms.FontDialog
    Friend WithEvents lblPass As System.Windows.Forms.Label
    Friend WithEvents lblUsuario As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.MenuPopUp = New System.Windows.Forms.ContextMenu
        Me.mnuAbrirMail = New System.Windows.Forms.MenuItem
        Me.mnuSubjects = New System.Windows.Forms.MenuItem
        Me.mnuConfig = New System.Windows.Forms.MenuItem
        Me.mnuComprar = New System.Windows.Forms.MenuItem
        Me.mnuCerrar = New System.Windows.Forms.MenuItem
        Me.Tray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Iconos = New System.Windows.Forms.ImageList(Me.components)
        Me.Tipografia = New System.Windows.Forms.FontDialog
        Me.RelojRevisa = New System.Windows.Forms.Timer(Me.components)
        Me.Programa = New System.Windows.Forms.OpenFileDialog
        Me.imgVarias = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnBuscar = New System.Windows.Forms.Button
        Me.txtPathMail = New System.Windows.Forms.TextBox
        Me.txtUsuario = New System.Windows.Forms.TextBox
        Me.txtLapso = New System.Windows.Forms.TextBox
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.txtServidor = New System.Windows.Forms.TextBox
        Me.lblProg = New System.Windows.Forms.Label
        Me.lblPass = New System.Windows.Forms.Label
        Me.lblUsuario = New System.Windows.Forms.Label
        Me.btnGrabar = New System.Windows.Forms.Button
        Me.lblMinutos = New System.Windows.Forms.Label
        Me.lblRevisarTick = New System.Windows.Forms.Label
        Me.lblServidor = New System.Windows.Forms.Label
        Me.btnCerrarVentana = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkStartup = New System.Windows.Forms.CheckBox
        Me.cmbIdioma = New System.Windows.Forms.ComboBox
        Me.lblPuerto = New System.Windows.Forms.Label
        Me.txtClave = New System.Windows.Forms.TextBox
        Me.txtTimeOut = New System.Windows.Forms.TextBox
        Me.lblTimeout = New System.Windows.Forms.Label
        Me.lblTimeout2 = New System.Windows.Forms.Label
        Me.Tipografia2 = New System.Windows.Forms.FontDialog
        Me.mnuActualizar = New System.Windows.Forms.MenuItem
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuPopUp
        '
        Me.MenuPopUp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuActualizar, Me.mnuAbrirMail, Me.mnuSubjects, Me.mnuConfig, Me.mnuComprar, Me.mnuCerrar})
        '
        'mnuAbrirMail
        '
        Me.mnuAbrirMail.Index = 1
        Me.mnuAbrirMail.Text = "Abrir E-Mail"
        '
        'mnuSubjects
        '
        Me.mnuSubjects.Index = 2
        Me.mnuSubjects.Text = "Leer Asuntos"
        '
        'mnuConfig
        '
        Me.mnuConfig.Index = 3
        Me.mnuConfig.Text = "Configurar Cuenta"
        '
        'mnuComprar
        '
        Me.mnuComprar.Index = 4
        Me.mnuComprar.Text = "COMPRAR"
        '
        'mnuCerrar
        '
        Me.mnuCerrar.Index = 5
        Me.mnuCerrar.Text = "Cerrar"
        '
        'Tray
        '
        Me.Tray.ContextMenu = Me.MenuPopUp
        Me.Tray.Text = "EcoGetMail v2.0"
        Me.Tray.Visible = True
        '
        'Iconos
        '
        Me.Iconos.ImageSize = New System.Drawing.Size(16, 16)
        Me.Iconos.ImageStream = CType(resources.GetObject("Iconos.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Iconos.TransparentColor = System.Drawing.Color.Transparent
        '
        'Tipografia
        '
        Me.Tipografia.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'RelojRevisa
        '
        Me.RelojRevisa.Interval = 3000
        '
        'imgVarias
        '
        Me.imgVarias.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgVarias.ImageStream = CType(resources.GetObject("imgVarias.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgVarias.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnBuscar
        '
        Me.btnBuscar.BackColor = System.Drawing.Color.Silver
        Me.btnBuscar.ImageIndex = 0
        Me.btnBuscar.ImageList = Me.imgVarias
        Me.btnBuscar.Location = New System.Drawing.Point(340, 160)
        Me.btnBuscar.Name = "btnBuscar"
        Me.btnBuscar.Size = New System.Drawing.Size(28, 20)
        Me.btnBuscar.TabIndex = 39
        '
        'txtPathMail
        '
        Me.txtPathMail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPathMail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPathMail.Location = New System.Drawing.Point(132, 160)
        Me.txtPathMail.Name = "txtPathMail"
        Me.txtPathMail.Size = New System.Drawing.Size(208, 21)
        Me.txtPathMail.TabIndex = 37
        Me.txtPathMail.Text = ""
        '
        'txtUsuario
        '
        Me.txtUsuario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUsuario.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsuario.Location = New System.Drawing.Point(96, 88)
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(152, 21)
        Me.txtUsuario.TabIndex = 33
        Me.txtUsuario.Text = ""
        '
        'txtLapso
        '
        Me.txtLapso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLapso.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLapso.Location = New System.Drawing.Point(132, 136)
        Me.txtLapso.Name = "txtLapso"
        Me.txtLapso.Size = New System.Drawing.Size(48, 21)
        Me.txtLapso.TabIndex = 35
        Me.txtLapso.Text = ""
        '
        'txtPort
        '
        Me.txtPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPort.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPort.Location = New System.Drawing.Point(116, 64)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(48, 21)
        Me.txtPort.TabIndex = 31
        Me.txtPort.Text = ""
        '
        'txtServidor
        '
        Me.txtServidor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtServidor.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServidor.Location = New System.Drawing.Point(116, 40)
        Me.txtServidor.Name = "txtServidor"
        Me.txtServidor.Size = New System.Drawing.Size(208, 21)
        Me.txtServidor.TabIndex = 29
        Me.txtServidor.Text = ""
        '
        'lblProg
        '
        Me.lblProg.BackColor = System.Drawing.Color.Transparent
        Me.lblProg.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProg.ForeColor = System.Drawing.Color.Black
        Me.lblProg.Location = New System.Drawing.Point(16, 164)
        Me.lblProg.Name = "lblProg"
        Me.lblProg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProg.Size = New System.Drawing.Size(112, 16)
        Me.lblProg.TabIndex = 44
        Me.lblProg.Text = "Abrir E-Mail con"
        '
        'lblPass
        '
        Me.lblPass.BackColor = System.Drawing.Color.Transparent
        Me.lblPass.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPass.ForeColor = System.Drawing.Color.Black
        Me.lblPass.Location = New System.Drawing.Point(16, 116)
        Me.lblPass.Name = "lblPass"
        Me.lblPass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPass.Size = New System.Drawing.Size(78, 16)
        Me.lblPass.TabIndex = 43
        Me.lblPass.Text = "Contraseña"
        '
        'lblUsuario
        '
        Me.lblUsuario.BackColor = System.Drawing.Color.Transparent
        Me.lblUsuario.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuario.ForeColor = System.Drawing.Color.Black
        Me.lblUsuario.Location = New System.Drawing.Point(16, 92)
        Me.lblUsuario.Name = "lblUsuario"
        Me.lblUsuario.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUsuario.Size = New System.Drawing.Size(56, 16)
        Me.lblUsuario.TabIndex = 42
        Me.lblUsuario.Text = "Usuario"
        '
        'btnGrabar
        '
        Me.btnGrabar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnGrabar.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGrabar.Location = New System.Drawing.Point(260, 308)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.TabIndex = 40
        Me.btnGrabar.Text = "Grabar"
        '
        'lblMinutos
        '
        Me.lblMinutos.BackColor = System.Drawing.Color.Transparent
        Me.lblMinutos.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinutos.ForeColor = System.Drawing.Color.Black
        Me.lblMinutos.Location = New System.Drawing.Point(184, 140)
        Me.lblMinutos.Name = "lblMinutos"
        Me.lblMinutos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMinutos.Size = New System.Drawing.Size(72, 16)
        Me.lblMinutos.TabIndex = 38
        Me.lblMinutos.Text = "minutos"
        '
        'lblRevisarTick
        '
        Me.lblRevisarTick.BackColor = System.Drawing.Color.Transparent
        Me.lblRevisarTick.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRevisarTick.ForeColor = System.Drawing.Color.Black
        Me.lblRevisarTick.Location = New System.Drawing.Point(16, 140)
        Me.lblRevisarTick.Name = "lblRevisarTick"
        Me.lblRevisarTick.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRevisarTick.Size = New System.Drawing.Size(116, 16)
        Me.lblRevisarTick.TabIndex = 36
        Me.lblRevisarTick.Text = "Revisar cada"
        '
        'lblServidor
        '
        Me.lblServidor.BackColor = System.Drawing.Color.Transparent
        Me.lblServidor.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServidor.ForeColor = System.Drawing.Color.Black
        Me.lblServidor.Location = New System.Drawing.Point(16, 44)
        Me.lblServidor.Name = "lblServidor"
        Me.lblServidor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblServidor.Size = New System.Drawing.Size(100, 16)
        Me.lblServidor.TabIndex = 30
        Me.lblServidor.Text = "Servidor POP3"
        '
        'btnCerrarVentana
        '
        Me.btnCerrarVentana.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnCerrarVentana.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCerrarVentana.Location = New System.Drawing.Point(344, 308)
        Me.btnCerrarVentana.Name = "btnCerrarVentana"
        Me.btnCerrarVentana.TabIndex = 41
        Me.btnCerrarVentana.Text = "Cerrar"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.chkStartup)
        Me.Panel1.Controls.Add(Me.cmbIdioma)
        Me.Panel1.Controls.Add(Me.lblPuerto)
        Me.Panel1.Controls.Add(Me.txtClave)
        Me.Panel1.Controls.Add(Me.lblServidor)
        Me.Panel1.Controls.Add(Me.lblProg)
        Me.Panel1.Controls.Add(Me.lblPass)
        Me.Panel1.Controls.Add(Me.lblUsuario)
        Me.Panel1.Controls.Add(Me.lblMinutos)
        Me.Panel1.Controls.Add(Me.lblRevisarTick)
        Me.Panel1.Controls.Add(Me.btnBuscar)
        Me.Panel1.Controls.Add(Me.txtPathMail)
        Me.Panel1.Controls.Add(Me.txtUsuario)
        Me.Panel1.Controls.Add(Me.txtLapso)
        Me.Panel1.Controls.Add(Me.txtPort)
        Me.Panel1.Controls.Add(Me.txtServidor)
        Me.Panel1.Controls.Add(Me.txtTimeOut)
        Me.Panel1.Controls.Add(Me.lblTimeout)
        Me.Panel1.Controls.Add(Me.lblTimeout2)
        Me.Panel1.Location = New System.Drawing.Point(12, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(408, 280)
        Me.Panel1.TabIndex = 45
        '
        'chkStartup
        '
        Me.chkStartup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartup.ForeColor = System.Drawing.Color.Black
        Me.chkStartup.Location = New System.Drawing.Point(16, 248)
        Me.chkStartup.Name = "chkStartup"
        Me.chkStartup.Size = New System.Drawing.Size(204, 24)
        Me.chkStartup.TabIndex = 55
        Me.chkStartup.Text = "Cargar al inicio de Windows"
        '
        'cmbIdioma
        '
        Me.cmbIdioma.Items.AddRange(New Object() {"Español", "English"})
        Me.cmbIdioma.Location = New System.Drawing.Point(16, 12)
        Me.cmbIdioma.Name = "cmbIdioma"
        Me.cmbIdioma.Size = New System.Drawing.Size(144, 21)
        Me.cmbIdioma.TabIndex = 53
        '
        'lblPuerto
        '
        Me.lblPuerto.BackColor = System.Drawing.Color.Transparent
        Me.lblPuerto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPuerto.ForeColor = System.Drawing.Color.Black
        Me.lblPuerto.Location = New System.Drawing.Point(16, 68)
        Me.lblPuerto.Name = "lblPuerto"
        Me.lblPuerto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPuerto.Size = New System.Drawing.Size(92, 16)
        Me.lblPuerto.TabIndex = 52
        Me.lblPuerto.Text = "Puerto POP3"
        '
        'txtClave
        '
        Me.txtClave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClave.Location = New System.Drawing.Point(96, 112)
        Me.txtClave.Name = "txtClave"
        Me.txtClave.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtClave.Size = New System.Drawing.Size(152, 21)
        Me.txtClave.TabIndex = 34
        Me.txtClave.Text = ""
        '
        'txtTimeOut
        '
        Me.txtTimeOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTimeOut.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTimeOut.Location = New System.Drawing.Point(136, 184)
        Me.txtTimeOut.Name = "txtTimeOut"
        Me.txtTimeOut.Size = New System.Drawing.Size(48, 21)
        Me.txtTimeOut.TabIndex = 49
        Me.txtTimeOut.Text = ""
        '
        'lblTimeout
        '
        Me.lblTimeout.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeout.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeout.ForeColor = System.Drawing.Color.Black
        Me.lblTimeout.Location = New System.Drawing.Point(16, 188)
        Me.lblTimeout.Name = "lblTimeout"
        Me.lblTimeout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeout.Size = New System.Drawing.Size(124, 16)
        Me.lblTimeout.TabIndex = 50
        Me.lblTimeout.Text = "Tiempo de espera"
        '
        'lblTimeout2
        '
        Me.lblTimeout2.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeout2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeout2.ForeColor = System.Drawing.Color.Black
        Me.lblTimeout2.Location = New System.Drawing.Point(188, 188)
        Me.lblTimeout2.Name = "lblTimeout2"
        Me.lblTimeout2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimeout2.Size = New System.Drawing.Size(188, 56)
        Me.lblTimeout2.TabIndex = 51
        Me.lblTimeout2.Text = "segundos (0 = espera el tiempo necesario). Para conexiones rápidas, se recomienda" & _
        " 1 seg."
        '
        'Tipografia2
        '
        Me.Tipografia2.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'mnuActualizar
        '
        Me.mnuActualizar.Index = 0
        Me.mnuActualizar.Text = "Actualizar"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(440, 337)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnGrabar)
        Me.Controls.Add(Me.btnCerrarVentana)
        Me.ForeColor = System.Drawing.Color.White
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "EcoGetMail v2.0 - Configuración"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
