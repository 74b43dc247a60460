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
    Private ReadOnly serveurs As New List(Of Global.Serveur.Serveur)
    Private ReadOnly clients As New List(Of Global.Client.Client)

    ' Chaque programme lit son fichier ini dans le dossier de son exe
    Protected Shared ReadOnly Dossier As String = Path.GetDirectoryName(GetType(Global.Client.Client).Assembly.Location)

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
        Return CType(pilote.Invoke(f), T)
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
            If DateTime.Now > fin Then Throw New TimeoutException("Attendu : " & quoi)
            Thread.Sleep(50)
        End While
    End Sub

    Private Shared Function BoiteOuverte() As Form
        Return Sur(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm" And f.Visible))
    End Function

    ' Attend la prochaine MsgBox, la ferme par la réponse donnée et rend son texte
    Protected Shared Function MsgBoxSuivante(Optional ByVal reponse As DialogResult = DialogResult.OK) As String
        Attendre(Function() BoiteOuverte() IsNot Nothing, "une MsgBox")
        Dim boite As Form = BoiteOuverte()
        Dim texte As String = CStr(boite.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(boite))
        boite.Invoke(Sub() boite.DialogResult = reponse)
        Attendre(Function() Not boite.Visible, "la fermeture de la MsgBox")
        Return texte
    End Function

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

    ' Fichier ini écrit avant l'ouverture, pour éviter le dialogue de première utilisation
    Protected Shared Sub EcrireIni(ByVal nom As String, ByVal ParamArray lignes As String())
        File.WriteAllLines(Path.Combine(Dossier, nom), lignes)
    End Sub

    ' Un serveur ouvert comme au lancement du programme, démarré par son bouton
    Protected Function NouveauServeur(Optional ByVal mdp As String = "", Optional ByVal demarrer As Boolean = True) As Global.Serveur.Serveur
        EcrireIni("config_serveur.ini", "[downloads]", "uploads_path=" & NouveauDossier(), "downloads_path=" & NouveauDossier(), "[connection]", "port=" & PortLibre(), "password=" & mdp)
        Dim serveur As Global.Serveur.Serveur = Sur(Function() New Global.Serveur.Serveur())
        serveurs.Add(serveur)
        Sur(Sub() serveur.Show())
        If demarrer Then
            Sur(Sub() serveur.BT_Start.PerformClick())
            Attendre(Function() serveur.BT_Start.Text = "Arrêter le serveur", "le démarrage du serveur")
        End If
        Return serveur
    End Function

    ' Un client ouvert comme au lancement du programme, dont l'ini désigne le serveur
    Protected Function NouveauClient(ByVal serveur As Global.Serveur.Serveur, ByVal pseudo As String, Optional ByVal mdp As String = "") As Global.Client.Client
        EcrireIni("config_client.ini", "[downloads]", "uploads_path=" & NouveauDossier(), "downloads_path=" & NouveauDossier(), "[connection]", "host=127.0.0.1", "port=" & If(serveur Is Nothing, "", Sur(Function() serveur.TB_Port.Text)), "login=" & pseudo, "password=" & mdp)
        Dim client As Global.Client.Client = Sur(Function() New Global.Client.Client())
        clients.Add(client)
        Sur(Sub() client.Show())
        Return client
    End Function

    ' Un client connecté par son bouton et accepté par le serveur
    Protected Function ClientConnecte(ByVal serveur As Global.Serveur.Serveur, ByVal pseudo As String) As Global.Client.Client
        Dim client As Global.Client.Client = NouveauClient(serveur, pseudo)
        Sur(Sub() client.BT_Connect.PerformClick())
        Attendre(Function() client.LBX_Logs.Items.Contains("Authentification réussie"), "l'authentification de " & pseudo)
        Attendre(Function() client.LV_Clients.Items.Cast(Of ListViewItem).Any(Function(i) i.Text = pseudo), "la liste des clients chez " & pseudo)
        Return client
    End Function

    Protected Shared Function Noms(ByVal liste As ListView) As String()
        Return Sur(Function() liste.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Déconnexion et arrêt par les boutons, pour que les fils ne signalent pas d'erreur
        For Each client As Global.Client.Client In clients
            Sur(Sub() If client.BT_Connect.Text = "Déconnexion" Then client.BT_Connect.PerformClick())
        Next
        For Each serveur As Global.Serveur.Serveur In serveurs
            Sur(Sub() If serveur.BT_Start.Text = "Arrêter le serveur" Then serveur.BT_Start.PerformClick())
        Next
        Thread.Sleep(300)
        Sur(Sub()
                For Each fenetre As Form In Application.OpenForms.Cast(Of Form).ToArray
                    If fenetre.GetType.Name = "MessageBoxForm" Then
                        fenetre.Invoke(Sub() fenetre.DialogResult = DialogResult.Cancel)
                    Else
                        fenetre.Invoke(Sub() fenetre.Close())
                    End If
                Next
            End Sub)
    End Sub

End Class
