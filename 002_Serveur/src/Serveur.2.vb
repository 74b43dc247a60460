Imports System.Net.Sockets
Imports System.Management

Partial Public Class Serveur
    Inherits System.Windows.Forms.Form

End Class
