''' <summary>
''' Window shown when a client authenticates, filled with its IP, name and OS.
''' </summary>
Public Class Form_Notif

End Class
