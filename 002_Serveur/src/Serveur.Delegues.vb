Imports System.Net.Sockets
Imports System.Management

Partial Public Class Serveur
    Inherits System.Windows.Forms.Form

    ''délégués pour les appels depuis les threads (Invoke)
    Private Delegate Sub _arreter_serveur()
    ''' <summary>
    ''' Same signature as acceptation_clients, so the accept thread can re-enter it through
    ''' Me.Invoke and log the connection on the UI thread.
    ''' </summary>
    Private Delegate Sub _acceptation_clients(ByVal nom As String, ByVal socket As Socket)
    Private Delegate Sub _enregistrer_infos_client(ByVal infos_client As String(), ByVal socket_client As Socket, ByVal case_num As Integer)
    ''' <summary>
    ''' Declared As Object because Me.Invoke returns Object; the name found on the UI thread travels
    ''' back to the calling thread through it.
    ''' </summary>
    Private Delegate Function _recup_nom_client_from_LV_via_socket(ByVal socket_client As Socket, ByVal LV As ListView) As Object
    Private Delegate Sub _MAJ_Logs(ByVal texte As String)
    Private Delegate Sub _save_chat_msg(ByVal texte As String)
    Public Delegate Sub _MAJ_status_dl(ByVal transferer As Long, ByVal total As Long)
    Public Delegate Sub _MAJ_status_up(ByVal nom_fichier As String, ByVal total As Long, ByVal status_envoi As Boolean)
    Private Delegate Sub _desactiver_ui(ByVal oui_ou_non As Boolean)
    Private Delegate Sub _desactiver_ui_envoi_fichier(ByVal envoi_fichier_en_cours As Boolean)
    Private Delegate Sub _supprimer_client(ByVal socket As Socket)
    Private Delegate Sub _deconnexion_du_client(ByVal socket_client As Socket)

    ''un élément de la liste des envois
    Private Class envoi
        Public header_type As String
        Public params As String
        ''' <summary>
        ''' socket_client and nom_client bind a queued item to one client; header_type and params
        ''' mirror the first two parameters of envoi_infos.
        ''' </summary>
        Public socket_client As Socket
        Public nom_client As String
    End Class

End Class
