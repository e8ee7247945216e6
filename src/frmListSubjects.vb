''' <summary>
''' Lists the messages that frmMain.mnuSubjects_Click reads from the server.
''' </summary>
Public Class frmListSubjects
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend so the tests can read the grid's rows and data source.
    ''' </summary>
    Friend grdMensajes As New DataGridView

    Public Sub New()
        Me.grdMensajes.Dock = DockStyle.Fill
        Me.grdMensajes.ReadOnly = True
        ' Without the blank new-row line, Rows.Count equals the number of messages, so an empty
        ' mailbox gives 0 rows and not 1.
        Me.grdMensajes.AllowUserToAddRows = False
        Me.Controls.Add(Me.grdMensajes)
        Me.Text = "EcoGetMail"
        Me.Size = New Size(600, 300)
    End Sub

    ''' <summary>
    ''' The grid shows the table's own columns, as they are.
    ''' </summary>
    Public Sub Insertar(ByVal mensajes As DataTable)
        Me.grdMensajes.DataSource = mensajes
    End Sub
End Class
