Imports System.IO
Imports System.Net.Sockets

' Première utilisation, démarrage et arrêt du serveur
Public Class DemarrageTests
    Inherits Harness

    ' Les dossiers par défaut que nomme le dialogue : envoi, puis réception, sous Mes documents
    Private Shared Function DossiersProposes(ByVal dialogue As String) As String()
        ' Splits the dialog text on CRLF; the send folder is the third line from the end and the
        ' receive folder the last, so five lines give indexes 2 and 4.
        Dim lignes As String() = dialogue.Split({vbCrLf}, StringSplitOptions.None)
        Dim dossiers As String() = {lignes(lignes.Length - 3), lignes(lignes.Length - 1)}
        ' Both proposed defaults must lie under My Documents.
        Assert.All(dossiers, Sub(d) Assert.StartsWith(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\", d))
        Return dossiers
    End Function

    ' Un ini qui ne peut pas être écrit (un dossier à sa place) : l'erreur est dite une fois, sans redemander les dossiers
    Private Sub Ini_impossible_a_ecrire(Of F As {Form, New})(ByVal nom As String)
        ' The ini path is replaced by an empty folder of the same name, so writing the file fails.
        Dim chemin As String = Path.Combine(Dossier, nom)
        File.Delete(chemin)
        Directory.CreateDirectory(chemin)
        Try
            ' With no readable ini the form starts its first-use dialog; answering No keeps the
            ' default folders.
            Ouvrir(Of F)()
            Assert.StartsWith("Vu qu'il s'agit de votre première utilisation", MsgBoxSuivante(DialogResult.No))
            Assert.Equal("Erreur lors de la sauvegardes des paramètres", MsgBoxSuivante())
            ' The pause gives the form time to show any further box; none may appear, so the error
            ' is shown once and the folders are not asked again.
            Threading.Thread.Sleep(1000)
            Assert.Null(BoiteOuverte())
        Finally
            ' The folder is removed even when an assertion fails, so later tests can write the
            ' ini.
            Directory.Delete(chemin)
        End Try
    End Sub

    <Fact>
    Public Sub Premiere_utilisation_du_serveur_avec_les_dossiers_par_defaut()
        ' Deleting the ini makes the next opening a first use.
        File.Delete(Path.Combine(Dossier, "config_serveur.ini"))
        Dim serveur = Ouvrir(Of Global.Serveur.Serveur)()
        Dim dialogue As String = MsgBoxSuivante(DialogResult.No)
        Assert.StartsWith("Vu qu'il s'agit de votre première utilisation", dialogue)
        Dim dossiers As String() = DossiersProposes(dialogue)
        Assert.Equal("Les paramètres ont bien été sauvegardés.", MsgBoxSuivante())
        ' The server saves the receive folder it proposed.
        Assert.Contains("downloads_path=" & dossiers(1), File.ReadAllLines(Path.Combine(Dossier, "config_serveur.ini")))
        Assert.All(dossiers, Sub(d) Assert.True(Directory.Exists(d)))
        Assert.Equal(dossiers(1), Sur(Function() serveur.TB_INI_Dossier_reception.Text))
        ' The unwritable case runs after the successful one, on the same ini name.
        Ini_impossible_a_ecrire(Of Global.Serveur.Serveur)("config_serveur.ini")
    End Sub

    <Fact>
    Public Sub Premiere_utilisation_du_client_avec_les_dossiers_par_defaut()
        File.Delete(Path.Combine(Dossier, "config_client.ini"))
        Dim client = Ouvrir(Of Global.Client.Client)()
        Dim dialogue As String = MsgBoxSuivante(DialogResult.No)
        Assert.StartsWith("Vu qu'il s'agit de votre première utilisation", dialogue)
        Dim dossiers As String() = DossiersProposes(dialogue)
        Assert.Equal("Les paramètres ont bien été sauvegardés.", MsgBoxSuivante())
        Assert.Contains("uploads_path=" & dossiers(0), File.ReadAllLines(Path.Combine(Dossier, "config_client.ini")))
        Assert.All(dossiers, Sub(d) Assert.True(Directory.Exists(d)))
        Assert.Equal(dossiers(0), Sur(Function() client.TB_INI_Dossier_envoi.Text))
        Ini_impossible_a_ecrire(Of Global.Client.Client)("config_client.ini")
    End Sub

    <Fact>
    Public Sub Le_serveur_s_arrete_et_redemarre_sur_le_meme_port()
        Dim serveur = NouveauServeur()
        Dim port As String = Sur(Function() serveur.TB_Port.Text)
        ' The status bar shows the listening port after a slash.
        Assert.Equal("/ " & port, Sur(Function() serveur.TSSLB_Listen_Port.Text))
        ClientConnecte(serveur, "alice")
        ' While the server runs, the same button stops it.
        Cliquer(serveur.BT_Start)
        Assert.Equal("Démarrer le serveur", Sur(Function() serveur.BT_Start.Text))
        ' Stopping drops every connected client from the list.
        Assert.Empty(Noms(serveur.LV_Clients))
        ' Nothing listens on the port any more, so the connection attempt throws.
        Assert.Throws(Of SocketException)(Sub() Call New TcpClient("127.0.0.1", CInt(port)).Close())
        ' A new start reuses the port from the text box, and a new client is accepted.
        Cliquer(serveur.BT_Start)
        Assert.Equal("Arrêter le serveur", Sur(Function() serveur.BT_Start.Text))
        ClientConnecte(serveur, "bob")
    End Sub

    <Fact>
    Public Sub Le_serveur_refuse_un_port_vide()
        Dim serveur = NouveauServeur(demarrer:=False)
        Sur(Sub() serveur.TB_Port.Text = "")
        ' Not awaited, since the warning box would block the UI thread.
        Cliquer(serveur.BT_Start, False)
        Assert.Equal("Port du serveur non spécifiée", MsgBoxSuivante())
        Assert.Equal("Démarrer le serveur", Sur(Function() serveur.BT_Start.Text))
    End Sub

End Class
