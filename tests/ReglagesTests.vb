Imports System.IO

' Onglet Réglages des deux programmes et champs de connexion du client
Public Class ReglagesTests
    Inherits Harness

    ''' <summary>
    ''' The stored form the test expects for the password "secret" once it has been saved.
    ''' </summary>
    Private Const Md5_secret As String = "5eb65d433a752f20d1da4eb86c784c8a"
    ''' <summary>
    ''' The save message when a password was entered, with its note on how it is stored.
    ''' </summary>
    Private Const Sauvegarde_cryptee As String = "Les paramètres ont bien été sauvegardés." & vbCrLf & vbCrLf & "Note : Le mot de passe a été crypté dans le fichier de configuration."

    ''' <summary>
    ''' Writes a client ini whose connection fields are all empty and returns its path.
    ''' </summary>
    Private Shared Function ClientSansServeur() As String
        Return Ini("config_client.ini", {"host=", "port=", "login=", "password="})
    End Function

    <Fact>
    Public Sub Les_reglages_du_serveur_sont_sauves_et_relus()
        Dim serveur = NouveauServeur(demarrer:=False)
        Dim choisi As String = NouveauDossier()
        ' The folder dialog blocks the UI thread until Choisir validates it, so the click is not
        ' awaited.
        Cliquer(serveur.BT_Parcourir_dossier_envois, False)
        Choisir(serveur.FBD_Envoi, choisi)
        Assert.Equal(choisi, Sur(Function() serveur.TB_INI_Dossier_envoi.Text))
        ' This button copies the send folder into the receive folder.
        Cliquer(serveur.BT_Dossier_downloads_identique)
        Assert.Equal(choisi, Sur(Function() serveur.TB_INI_Dossier_reception.Text))
        Sur(Sub()
                serveur.TB_INI_Port.Text = "9999"
                serveur.TB_INI_Password.Text = "secret"
            End Sub)
        ' Saving writes the port, the password in stored form and both folders.
        Cliquer(serveur.BT_Save_params, False)
        Assert.Equal(Sauvegarde_cryptee, MsgBoxSuivante())
        ' A second server form reads the same ini when created; its password box shows the stored
        ' value, not the typed one.
        Dim relu = Ouvrir(Of Global.Serveur.Serveur)()
        Assert.Equal({"9999", Md5_secret, choisi}, Sur(Function() {relu.TB_Port.Text, relu.TB_Mdp.Text, relu.TB_INI_Dossier_reception.Text}))
        ' La case "se souvenir" sauve le port et le mot de passe au démarrage
        Sur(Sub()
                ' With the box checked, starting the server rewrites the ini from the current port
                ' and password fields.
                relu.CBOX_Souvenir_identifiants.Checked = True
                relu.TB_Port.Text = PortLibre()
                relu.TB_Mdp.Text = "autre"
            End Sub)
        Cliquer(relu.BT_Start)
        Dim ini As String = File.ReadAllText(Path.Combine(Dossier, "config_serveur.ini"))
        ' The CRLF after the port proves the whole number was written, not a prefix of a longer
        ' one.
        Assert.Contains("port=" & Sur(Function() relu.TB_Port.Text) & vbCrLf, ini)
        ' Neither the new plain password nor the previous stored value may remain in the file.
        Assert.DoesNotContain("autre", ini)
        Assert.DoesNotContain(Md5_secret, ini)
    End Sub

    <Fact>
    Public Sub Les_reglages_du_client_sont_sauves_et_une_IPv4_invalide_refusee()
        Dim ini As String = ClientSansServeur()
        Dim client = Ouvrir(Of Global.Client.Client)()
        ' 300 is above 255, so the address is refused and the save does not go through.
        Sur(Sub() client.TB_INI_Hote.Text = "300.1.2.3")
        Cliquer(client.BT_Save_params, False)
        Assert.StartsWith("L'adresse IPv4 spécifiée est invalide.", MsgBoxSuivante())
        ' The host line is still empty, as before the refused save.
        Assert.Contains("host=", File.ReadAllLines(ini))
        Dim choisi As String = NouveauDossier()
        Cliquer(client.BT_Parcourir_dossier_reception, False)
        Choisir(client.FBD_Reception, choisi)
        ' The reverse copy: the chosen receive folder becomes the send folder too.
        Cliquer(client.BT_Dossier_uploads_identique)
        Sur(Sub()
                client.TB_INI_Hote.Text = "127.0.0.1"
                client.TB_INI_Port.Text = "8282"
                client.TB_INI_Login.Text = "alice"
                client.TB_INI_Password.Text = "secret"
            End Sub)
        Cliquer(client.BT_Save_params, False)
        Assert.Equal(Sauvegarde_cryptee, MsgBoxSuivante())
        Dim relu = Ouvrir(Of Global.Client.Client)()
        ' A fresh client reads all six fields back, the password in stored form.
        Assert.Equal({"127.0.0.1", "8282", "alice", Md5_secret, choisi, choisi}, Sur(Function() {relu.TB_IP.Text, relu.TB_Port.Text, relu.TB_Pseudo.Text, relu.TB_Mdp.Text, relu.TB_INI_Dossier_envoi.Text, relu.TB_INI_Dossier_reception.Text}))
    End Sub

    <Fact>
    Public Sub Le_client_verifie_les_champs_avant_de_se_connecter()
        Dim serveur = NouveauServeur("secret")
        ClientSansServeur()
        Dim client = Ouvrir(Of Global.Client.Client)()
        ' With every field empty the three reasons come in one box, address, port then name.
        Cliquer(client.BT_Connect, False)
        Assert.Equal("Un ou plusieurs champs sont incorrect(s) :" & vbCrLf & " - Adresse du serveur non spécifiée" & vbCrLf & " - Port du serveur non spécifié" & vbCrLf & " - Pseudo non spécifié", MsgBoxSuivante())
        Sur(Sub()
                ' An out-of-range address is refused before any name lookup.
                client.TB_IP.Text = "300.1.2.3"
                client.TB_Port.Text = serveur.TB_Port.Text
                client.TB_Pseudo.Text = "alice"
            End Sub)
        Cliquer(client.BT_Connect, False)
        Assert.Equal("L'adresse IPv4 spécifiée est invalide", MsgBoxSuivante())
        ' The .invalid top-level domain is reserved and never resolves.
        Sur(Sub() client.TB_IP.Text = "nom.invalid")
        Cliquer(client.BT_Connect, False)
        Assert.Equal("Impossible de résoudre le nom de domaine (DNS) spécifié", MsgBoxSuivante())
        ' None of these refusals left a log line or a client on the server.
        Assert.Empty(Sur(Function() client.LBX_Logs.Items))
        Assert.Empty(Noms(serveur.LV_Clients))
        ' Un port qui n'est pas un nombre : la tentative échoue, le programme reste ouvert
        Sur(Sub()
                client.TB_IP.Text = "127.0.0.1"
                client.TB_Port.Text = "abc"
            End Sub)
        ' Awaited, since no box is expected; the failure shows only in the status bar.
        Cliquer(client.BT_Connect)
        Attendre(Function() client.TSSLB_Status.Text = "Etat : Erreur lors de la tentative de connexion", "l'échec de la connexion sur un port invalide")
        ' Par un nom qui se résout, et en retenant les champs de connexion
        Sur(Sub()
                ' A host name that resolves is accepted in place of an address.
                client.TB_IP.Text = "localhost"
                client.TB_Port.Text = serveur.TB_Port.Text
                client.TB_Mdp.Text = "secret"
                client.CBOX_Souvenir_identifiants.Checked = True
            End Sub)
        Cliquer(client.BT_Connect)
        Attendre(Function() Noms(serveur.LV_Clients).Contains("alice"), "alice connectée par son nom d'hôte")
        ' Skip(4) passes the section header, two folder lines and [connection] written by Ini;
        ' what follows must hold the remembered fields, host name as typed.
        Assert.Equal({"host=localhost", "port=" & Sur(Function() serveur.TB_Port.Text), "login=alice", "password=" & Md5_secret}, File.ReadAllLines(Path.Combine(Dossier, "config_client.ini")).Skip(4))
    End Sub

End Class
