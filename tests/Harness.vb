Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Les fenêtres des tests vivent sur un seul fil d'interface, comme dans le programme ;
' le test les pilote par leurs propres boutons et champs, et lit et ferme leurs MsgBox.
Public MustInherit Class Harness
    Implements IDisposable

    Private Shared pilote As Control
    Private ReadOnly fenetres As New List(Of Form)

    ' Chaque programme lit son fichier ini dans le dossier de l'exe lancé (ici celui de l'hôte des tests)
    Protected Shared ReadOnly Dossier As String = Path.GetDirectoryName(If(Assembly.GetEntryAssembly, GetType(Global.Client.Client).Assembly).Location)

    Protected Shared Function Sur(Of T)(ByVal f As Func(Of T)) As T
        If pilote Is Nothing Then
            Dim pret As New ManualResetEvent(False)
            Dim fil As New Thread(Sub()
                                      pilote = New Control()
                                      pilote.CreateControl()
                                      pret.Set()
                                      Application.Run()
                                  End Sub)
            fil.SetApartmentState(ApartmentState.STA)
            fil.IsBackground = True
            fil.Start()
            pret.WaitOne()
        End If
        ' Un geste qui bloquerait le fil d'interface (une MsgBox qu'on attend) arrête les tests au lieu de les figer
        Using garde As New Timer(Sub(x) Environment.FailFast("Le fil d'interface ne répond plus"), Nothing, 60000, Timeout.Infinite)
            Return CType(pilote.Invoke(f), T)
        End Using
    End Function

    Protected Shared Sub Sur(ByVal a As Action)
        Sur(Function()
                a()
                Return True
            End Function)
    End Sub

    ' Pour un geste qui ouvre une MsgBox sur le fil d'interface : on n'attend pas qu'il finisse
    Protected Shared Sub Lancer(ByVal a As Action)
        Sur(Function() pilote.BeginInvoke(a))
    End Sub

    Protected Shared Sub Attendre(ByVal condition As Func(Of Boolean), ByVal quoi As String, Optional ByVal secondes As Integer = 20)
        Dim fin As DateTime = DateTime.Now.AddSeconds(secondes)
        While Not Sur(condition)
            If DateTime.Now > fin Then Throw New TimeoutException("Attendu : " & quoi & String.Concat(Boites.Select(Function(f) " / MsgBox ouverte : " & TexteDe(f))))
            Thread.Sleep(50)
        End While
    End Sub

    Private Shared Function TexteDe(ByVal boite As Form) As String
        Return CStr(boite.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(boite))
    End Function

    ' Les fenêtres ouvertes, relues si une MsgBox d'un autre fil s'y ajoute pendant la lecture
    Protected Shared Function Ouvertes() As Form()
        Try
            Return Sur(Function() Application.OpenForms.Cast(Of Form).ToArray)
        Catch ex As InvalidOperationException
            Return Ouvertes()
        End Try
    End Function

    Private Shared Function Boites() As Form()
        Return Ouvertes.Where(Function(f) f.GetType.Name = "MessageBoxForm").ToArray
    End Function

    ' Les MsgBox d'un test précédent dont le fil a été arrêté ne comptent pas
    Private ReadOnly anciennes As Form() = Boites()

    Protected Function BoiteOuverte() As Form
        Return Boites.FirstOrDefault(Function(f) f.Visible And Not anciennes.Contains(f))
    End Function

    Private Shared Sub FermerBoites()
        For Each boite As Form In Boites()
            boite.BeginInvoke(Sub() boite.DialogResult = DialogResult.Cancel)
            Dim fin As DateTime = DateTime.Now.AddSeconds(5)
            While Sur(Function() boite.Visible) And DateTime.Now < fin
                Thread.Sleep(50)
            End While
        Next
    End Sub

    ' Attend la prochaine MsgBox, la ferme par la réponse donnée et rend son texte
    Protected Function MsgBoxSuivante(Optional ByVal reponse As DialogResult = DialogResult.OK) As String
        Attendre(Function() BoiteOuverte() IsNot Nothing, "une MsgBox")
        Dim boite As Form = BoiteOuverte()
        Dim texte As String = TexteDe(boite)
        boite.Invoke(Sub() boite.DialogResult = reponse)
        Attendre(Function() Not boite.Visible, "la fermeture de la MsgBox")
        Return texte
    End Function

    ' Le geste d'un utilisateur : afficher l'onglet du bouton, puis cliquer (sans attendre si une MsgBox s'ouvre)
    Protected Shared Sub Cliquer(ByVal bouton As Button, Optional ByVal attendre As Boolean = True)
        Dim geste As Action = Sub()
                                  Dim parent As Control = bouton.Parent
                                  While parent IsNot Nothing
                                      If TypeOf parent Is TabPage Then CType(parent.Parent, TabControl).SelectedTab = CType(parent, TabPage)
                                      parent = parent.Parent
                                  End While
                                  bouton.PerformClick()
                              End Sub
        If attendre Then Sur(geste) Else Lancer(geste)
    End Sub

    ' Lève un évènement d'un contrôle comme le ferait Windows (clic sur une image, touche, lien)
    Protected Shared Sub Declencher(ByVal controle As Control, ByVal methode As String, ByVal e As EventArgs, Optional ByVal attendre As Boolean = True)
        Dim geste As Action = Sub() controle.GetType.GetMethod(methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(controle, {e})
        If attendre Then Sur(geste) Else Lancer(geste)
    End Sub

    ' Dans la boîte de dialogue ouverte par le programme, choisit le dossier ou le fichier donné et la valide
    ' (de nouveau tant qu'elle reste ouverte : elle peut encore s'initialiser au premier essai)
    Protected Shared Sub Choisir(ByVal dialogue As CommonDialog, ByVal chemin As String)
        Dim boite As Func(Of Form) = Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "DialogForm" And f.Visible)
        Attendre(Function() boite() IsNot Nothing, "une boîte de dialogue")
        Attendre(Function()
                     If boite() Is Nothing Then Return True
                     If TypeOf dialogue Is FolderBrowserDialog Then
                         CType(dialogue, FolderBrowserDialog).SelectedPath = chemin
                         boite().DialogResult = DialogResult.OK
                     Else
                         Dim etiquette As Label = boite().Controls.OfType(Of Label).First(Function(l) l.Text = "File name:")
                         boite().Controls.OfType(Of ComboBox).First(Function(c) Math.Abs(c.Top - etiquette.Top) < 10).Text = chemin
                         boite().Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                     End If
                     Return False
                 End Function, "la fermeture de la boîte de dialogue")
    End Sub

    Protected Shared Function PortLibre() As String
        Dim ecoute As New TcpListener(IPAddress.Loopback, 0)
        ecoute.Start()
        Dim port As Integer = CType(ecoute.LocalEndpoint, IPEndPoint).Port
        ecoute.Stop()
        Return port.ToString
    End Function

    Protected Shared Function NouveauDossier() As String
        Dim chemin As String = Path.Combine(Path.GetTempPath, "chat-tests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(chemin)
        Return chemin
    End Function

    ' Une fenêtre principale créée et ouverte comme au lancement du programme
    Protected Function Ouvrir(Of F As {Form, New})() As F
        Dim fenetre As F = Sur(Function() New F())
        fenetres.Add(fenetre)
        Lancer(Sub() fenetre.Show())
        Return fenetre
    End Function

    Protected Shared Function Ini(ByVal nom As String, ByVal connexion As String()) As String
        Dim lignes As String() = {"[downloads]", "uploads_path=" & NouveauDossier(), "downloads_path=" & NouveauDossier(), "[connection]"}
        File.WriteAllLines(Path.Combine(Dossier, nom), lignes.Concat(connexion))
        Return Path.Combine(Dossier, nom)
    End Function

    ' Un serveur dont l'ini donne un port libre, démarré par son bouton
    Protected Function NouveauServeur(Optional ByVal mdp As String = "", Optional ByVal demarrer As Boolean = True) As Global.Serveur.Serveur
        Ini("config_serveur.ini", {"port=" & PortLibre(), "password=" & mdp})
        Dim serveur As Global.Serveur.Serveur = Ouvrir(Of Global.Serveur.Serveur)()
        If demarrer Then
            Cliquer(serveur.BT_Start)
            Attendre(Function() serveur.BT_Start.Text = "Arrêter le serveur", "le démarrage du serveur")
        End If
        Return serveur
    End Function

    ' Un client dont l'ini désigne le serveur
    Protected Function NouveauClient(ByVal serveur As Global.Serveur.Serveur, ByVal pseudo As String, Optional ByVal mdp As String = "") As Global.Client.Client
        Ini("config_client.ini", {"host=127.0.0.1", "port=" & Sur(Function() serveur.TB_Port.Text), "login=" & pseudo, "password=" & mdp})
        Return Ouvrir(Of Global.Client.Client)()
    End Function

    ' Un client connecté par son bouton et accepté par le serveur
    Protected Function ClientConnecte(ByVal serveur As Global.Serveur.Serveur, ByVal pseudo As String, Optional ByVal mdp As String = "") As Global.Client.Client
        Dim client As Global.Client.Client = NouveauClient(serveur, pseudo, mdp)
        Cliquer(client.BT_Connect)
        Attendre(Function() client.LBX_Logs.Items.Contains("Authentification réussie"), "l'authentification de " & pseudo)
        Attendre(Function() client.LV_Clients.Items.Cast(Of ListViewItem).Any(Function(i) i.Text = pseudo), "la liste des clients chez " & pseudo)
        Return client
    End Function

    Protected Shared Function Noms(ByVal liste As ListView) As String()
        Return Sur(Function() liste.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Les MsgBox d'abord, pour libérer les fils qu'elles bloquent ; puis déconnexion et arrêt par les boutons
        FermerBoites()
        For Each client As Global.Client.Client In fenetres.OfType(Of Global.Client.Client)
            Sur(Sub() If client.BT_Connect.Text = "Déconnexion" Then client.BT_Connect.PerformClick())
        Next
        ' Chaque serveur retire et signale les clients partis, avant son arrêt et la fermeture des fenêtres
        For Each serveur As Global.Serveur.Serveur In fenetres.OfType(Of Global.Serveur.Serveur)
            Dim fin As DateTime = DateTime.Now.AddSeconds(5)
            While Sur(Function() serveur.LV_Clients.Items.Count > 0) And DateTime.Now < fin
                Thread.Sleep(50)
            End While
        Next
        For Each serveur As Global.Serveur.Serveur In fenetres.OfType(Of Global.Serveur.Serveur)
            Sur(Sub() If serveur.BT_Start.Text = "Arrêter le serveur" Then serveur.BT_Start.PerformClick())
        Next
        Thread.Sleep(300)
        FermerBoites()
        Dim a_fermer As Form() = Sur(Function() Ouvertes.Where(Function(f) Not f.InvokeRequired).ToArray)
        For Each fenetre As Form In a_fermer
            Lancer(Sub() fenetre.Close())
        Next
        ' Un serveur fermé arrête ses fils ; la MsgBox qu'un fil montre alors ne doit pas passer au test suivant
        Dim fin_fermeture As DateTime = DateTime.Now.AddSeconds(5)
        While Sur(Function() a_fermer.Any(Function(f) f.Visible)) And DateTime.Now < fin_fermeture
            Thread.Sleep(50)
        End While
        Thread.Sleep(300)
        FermerBoites()
    End Sub

End Class
