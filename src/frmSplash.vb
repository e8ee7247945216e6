''' <summary>
''' Shown with ShowDialog while frmMain loads; it closes itself after a moment.
''' </summary>
Public Class frmSplash
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets the Handles clause on Reloj_Tick attach to this timer.
    ''' </summary>
    Private WithEvents Reloj As New Timer

    Public Sub New()
        Dim lblNombre As New Label
        lblNombre.Text = "EcoGetMail"
        lblNombre.Font = New Font("Verdana", 16.0!, FontStyle.Bold)
        lblNombre.TextAlign = ContentAlignment.MiddleCenter
        lblNombre.Dock = DockStyle.Fill
        Me.Controls.Add(lblNombre)
        Me.BackColor = Color.Silver
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.Size = New Size(240, 80)
        ' 1500 ms is 1.5 s. The timer ticks through the message loop that ShowDialog runs, so the
        ' dialog returns about that long after it is created.
        Me.Reloj.Interval = 1500
        Me.Reloj.Enabled = True
    End Sub

    Private Sub Reloj_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reloj.Tick
        ' The timer is stopped before Close so that a later tick cannot close the form a second
        ' time.
        Me.Reloj.Enabled = False
        Me.Close()
    End Sub
End Class
