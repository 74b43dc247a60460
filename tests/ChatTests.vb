' Messages des clients et du serveur
Public Class ChatTests
    Inherits Harness

    ''' <summary>
    ''' Puts the text in the box and raises its KeyDown with Enter, so the message is sent through
    ''' TB_Message_KeyDown, as with a real key press.
    ''' </summary>
    Private Shared Sub Entree(ByVal champ As TextBox, ByVal texte As String)
        Sur(Sub() champ.Text = texte)
        Declencher(champ, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>
    ''' Waits until one whole line of the chat equals the expected text, so a line holding only part
    ''' of it does not count.
    ''' </summary>
    Private Shared Sub AttendreChat(ByVal chat As TextBox, ByVal ligne As String)
        Attendre(Function() chat.Lines.Contains(ligne), ligne)
    End Sub

    <Fact>
    Public Sub Le_message_d_un_client_va_au_serveur_et_aux_autres_clients()
        Dim serveur = NouveauServeur()
        Dim alice = ClientConnecte(serveur, "alice")
        Dim bob = ClientConnecte(serveur, "bob")
        Sur(Sub() alice.TB_Message.Text = "bonjour")
        Cliquer(alice.BT_Envoi)
        AttendreChat(serveur.TB_Chat_msg, "alice : bonjour")
        AttendreChat(bob.TB_Chat_msg, "alice : bonjour")
        Entree(bob.TB_Message, "salut")
        AttendreChat(alice.TB_Chat_msg, "bob : salut")
        ' The sender sees its own line marked "(vous)", and the exact array checks both the order
        ' and that no line appears twice.
        Assert.Equal({"alice (vous) : bonjour", "bob : salut"}, Sur(Function() alice.TB_Chat_msg.Lines))
    End Sub

    <Fact>
    Public Sub Le_serveur_ecrit_a_tous_ou_au_client_choisi()
        Dim serveur = NouveauServeur()
        Cliquer(serveur.BT_Envoi, False)
        ' With no client connected, BT_Envoi_Click shows this message box instead of sending.
        Assert.StartsWith("Impossible d'envoyer ce message car aucun client", MsgBoxSuivante())
        Dim alice = ClientConnecte(serveur, "alice")
        Dim bob = ClientConnecte(serveur, "bob")
        Assert.Equal("     Ce message sera envoyé à tout le monde", Sur(Function() serveur.LB_msg_envoyer_a.Text))
        Sur(Sub() serveur.TB_Message.Text = "à tous")
        Cliquer(serveur.BT_Envoi)
        AttendreChat(alice.TB_Chat_msg, "Serveur : à tous")
        AttendreChat(bob.TB_Chat_msg, "Serveur : à tous")
        Assert.Contains("Serveur : à tous", Sur(Function() serveur.TB_Chat_msg.Lines))
        ' Choisir bob décoche "à tout le monde"
        Sur(Sub() serveur.LV_Clients_light.Items(1).Selected = True)
        ' The test expects that selecting a client unchecks broadcast and names that client in the
        ' label.
        Assert.False(Sur(Function() serveur.CBOX_Envoi_broadcast.Checked))
        Assert.Equal("     Ce message sera envoyé uniquement à : bob", Sur(Function() serveur.LB_msg_envoyer_a.Text))
        Entree(serveur.TB_Message, "à bob")
        AttendreChat(bob.TB_Chat_msg, "Serveur : à bob")
        Sur(Sub() serveur.CBOX_Envoi_broadcast.Checked = True)
        Entree(serveur.TB_Message, "fin")
        AttendreChat(alice.TB_Chat_msg, "Serveur : fin")
        ' The message sent to bob alone must not reach alice.
        Assert.DoesNotContain("Serveur : à bob", Sur(Function() alice.TB_Chat_msg.Lines))
    End Sub

    <Fact>
    Public Sub Un_long_message_arrive_entier_et_le_suivant_aussi()
        Dim serveur = NouveauServeur()
        Dim alice = ClientConnecte(serveur, "alice")
        Dim bob = ClientConnecte(serveur, "bob")
        ' 45 words of 6 characters plus 44 spaces make 314 ASCII bytes, more than 256, so the
        ' receiver takes the body in a 256-byte read and then a 58-byte read.
        Dim long_texte As String = String.Join(" ", Enumerable.Range(0, 45).Select(Function(i) "mot" & i.ToString("000")))
        Assert.True(long_texte.Length >= 300)
        Entree(alice.TB_Message, long_texte)
        ' The short message sent right after checks that the receiver stops at the end of the long
        ' body and reads the next header as a header.
        Entree(alice.TB_Message, "court")
        AttendreChat(bob.TB_Chat_msg, "alice : court")
        Assert.Equal({"alice : " & long_texte, "alice : court"}, Sur(Function() bob.TB_Chat_msg.Lines))
        AttendreChat(serveur.TB_Chat_msg, "alice : court")
        Assert.Equal({"alice : " & long_texte, "alice : court"}, Sur(Function() serveur.TB_Chat_msg.Lines))
        ' Du serveur, à tous puis au seul client choisi
        Entree(serveur.TB_Message, long_texte)
        Sur(Sub() serveur.LV_Clients_light.Items(0).Selected = True)
        Entree(serveur.TB_Message, long_texte)
        Entree(serveur.TB_Message, "fin")
        AttendreChat(alice.TB_Chat_msg, "Serveur : fin")
        ' Alice gets both long server messages: the first as a broadcast, the second because she
        ' is the selected first row.
        Assert.Equal({"alice (vous) : " & long_texte, "alice (vous) : court", "Serveur : " & long_texte, "Serveur : " & long_texte, "Serveur : fin"}, Sur(Function() alice.TB_Chat_msg.Lines))
        ' Une lettre accentuée coupée entre deux morceaux reçus, et un "|" dans le texte
        Dim accents As String = "a" & New String("é"c, 200) & "|b"
        Entree(alice.TB_Message, accents)
        AttendreChat(serveur.TB_Chat_msg, "alice : " & accents)
        AttendreChat(bob.TB_Chat_msg, "alice : " & accents)
        Entree(serveur.TB_Message, accents)
        AttendreChat(alice.TB_Chat_msg, "Serveur : " & accents)
    End Sub

End Class
