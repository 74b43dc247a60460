'Nom du système d'exploitation du poste, envoyé au serveur pour sa colonne "OS"
Public Class OsName

    Public Shared Function GetOSName() As String
        Dim os As OperatingSystem = Environment.OSVersion
        If os.Platform <> PlatformID.Win32NT Then
            Return os.Platform.ToString
        End If
        Select Case os.Version.Major & "." & os.Version.Minor
            Case "5.1", "5.2"
                Return "Windows XP"
            Case "6.0"
                Return "Windows Vista"
            Case "6.1"
                Return "Windows 7"
            Case "6.2"
                Return "Windows 8"
            Case "6.3"
                Return "Windows 8.1"
            Case "10.0"
                Return "Windows 10"
            Case Else
                Return "Windows NT"
        End Select
    End Function

    Public Shared Function GetOSFullName(ByVal name As String) As String
        'Le nom suivi du numéro de version (et du service pack s'il y en a un)
        Return Trim(name & " " & Environment.OSVersion.Version.ToString & " " & Environment.OSVersion.ServicePack)
    End Function

End Class
