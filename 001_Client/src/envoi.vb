'Un élément de la liste d'envois : le type du header et les données à envoyer
Public Class envoi
    Public header_type As String
    Public params As String
End Class
