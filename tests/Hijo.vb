''' <summary>
''' The Close test runs this program as a child: frmMain's Cerrar item ends the whole process, so it
''' can't run inside the test runner. On the way out it prints whether the tray icon was still shown.
''' </summary>
Module Hijo
    Sub Main()
        Dim frm As New frmMain
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Console.Write("Tray.Visible=" & frm.Tray.Visible)
        frm.mnuCerrar.PerformClick()
        Console.Write("sigue")
    End Sub
End Module
