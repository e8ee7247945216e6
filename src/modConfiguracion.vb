Imports System.IO

''' <summary>
''' setup.ini is a plain INI file: one section named after the account (NombreCuenta) and one
''' key for each UserMail field.
''' </summary>
Module modConfiguracion

    ''' <summary>
    ''' Reads every line of the file. A line starting with "[" sets the account name, and a
    ''' "key=value" line sets the matching field. Other lines and unknown keys are ignored, and when
    ''' a key appears twice, the last value wins.
    ''' </summary>
    Public Function LeerConfiguracion(ByVal archivo As String) As frmMain.UserMail
        Dim datos As New frmMain.UserMail
        For Each linea As String In File.ReadAllLines(archivo)
            If linea.StartsWith("[") Then
                ' Brackets are stripped from both ends, so "[default]" gives "default".
                datos.NombreCuenta = linea.Trim("[]".ToCharArray)
            ElseIf linea.Contains("=") Then
                ' The line is split at the first "=", so a value may itself contain "=":
                ' "Password=a=b" gives "a=b".
                Dim valor As String = linea.Substring(linea.IndexOf("=") + 1)
                Select Case linea.Substring(0, linea.IndexOf("="))
                    Case "Idioma" : datos.Idioma = valor
                    Case "Username" : datos.Username = valor
                    Case "Password" : datos.Password = valor
                    Case "host" : datos.host = valor
                    ' CInt throws on an empty or non-numeric value, and that stops the whole read.
                    Case "port" : datos.port = CInt(valor)
                    Case "MinutosCheck" : datos.MinutosCheck = CInt(valor)
                    Case "PathMail" : datos.PathMail = valor
                    Case "TimeOut" : datos.TimeOut = valor
                End Select
            End If
        Next
        Return datos
    End Function

    ''' <summary>
    ''' Replaces the whole file, using the section and keys that LeerConfiguracion reads back.
    ''' </summary>
    Public Sub AgregarConfiguracion(ByVal datos As frmMain.UserMail, ByVal archivo As String)
        File.WriteAllLines(archivo, New String() { _
            "[" & datos.NombreCuenta & "]", _
            "Idioma=" & datos.Idioma, _
            "Username=" & datos.Username, _
            "Password=" & datos.Password, _
            "host=" & datos.host, _
            "port=" & datos.port, _
            "MinutosCheck=" & datos.MinutosCheck, _
            "PathMail=" & datos.PathMail, _
            "TimeOut=" & datos.TimeOut})
    End Sub

    ''' <summary>
    ''' A Pop3Message.Timestamp counts seconds since 1970-01-01 UTC.
    ''' </summary>
    Public Function TimeStamp2DateTime(ByVal timestamp As Long) As DateTime
        ' Adds the seconds to the 1970 epoch in UTC, then shifts the result to the machine's zone;
        ' for example, 90 is the epoch plus 1 min 30 s.
        Return New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(timestamp).ToLocalTime()
    End Function

End Module
