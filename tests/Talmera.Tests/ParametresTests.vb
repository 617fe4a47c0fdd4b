Imports System.Runtime.InteropServices

' Les tests lancent le programme, qui refuse une seconde instance, sur un même écran : un à la fois.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Le choix du médecin et l'écran des paramètres (frmNomMed, frmParametres), du programme lancé jusqu'au
''' redémarrage qui relit ce qui a été enregistré dans la base et dans Talmera.ini.
''' </summary>
Public Class ParametresTests

    ''' <summary>Une installation déverrouillée par le test, avec deux médecins dans [Cabinet].</summary>
    Friend Shared Function Installation() As Programme
        Dim p As Programme = Ecran.Installer()
        p.Executer("hprim", "UPDATE tableCode SET verrouTalmera = 0, cabinet = 'Cabinet test' WHERE num = 1")
        Dim ini As String = Path.Combine(p.Dossier, "Talmera.ini")
        File.WriteAllText(ini, File.ReadAllText(ini).Replace("[Cabinet]" & vbCrLf, "[Cabinet]" & vbCrLf & "medecin1=DUPONT,Jean" & vbCrLf & "medecin2=MARTIN,Paul" & vbCrLf))
        Return p
    End Function

    ''' <summary>Du lancement au choix du médecin (déjà choisi), au menu, puis l'écran des paramètres.</summary>
    Friend Shared Sub OuvrirParametres(ByVal p As Programme)
        p.Lancer("DUPONT Jean")
        Ecran.Menu()
        ' La tuile Paramètres : son image (la voisine de l'étiquette) porte le clic.
        Ecran.Cliquer(Ecran.Voisines(Ecran.Trouver("Param", True))(0))
        Assert.True(Ecran.Attendre("Laboratoires"))
    End Sub

    <Fact>
    Public Sub LeCabinetLeTelephoneEtLeModeTestSontRelusAuRedemarrage()
        Using p As Programme = Installation()
            OuvrirParametres(p)
            Ecran.Onglet(1)
            Ecran.Cliquer(Ecran.Trouver("Modifier", parent:="Cabinet"))
            Ecran.Cliquer(Ecran.Trouver("Cabinet test"))
            Ecran.Touche("ctrl+a")
            Ecran.Taper("Cabinet du Parc")
            Ecran.Cliquer(Ecran.Trouver("Enregistrer", parent:="Cabinet"))
            Ecran.Onglet(2)
            Ecran.Cliquer(Ecran.Trouver("Utiliser en mode test"))
            Dim frameTel As String = "Num" ' le cadre du numéro de la ligne
            Ecran.Cliquer(Ecran.Trouver("Modifier", parent:=frameTel))
            Ecran.Cliquer(Ecran.Trouver("", parent:=frameTel))
            Ecran.Taper("0102030405")
            Ecran.Cliquer(Ecran.Trouver("Enregistrer", parent:=frameTel))
            Ecran.Attendre("0102030405")
            Assert.Equal("Cabinet du Parc", p.Lire("hprim", "SELECT cabinet FROM tableCode WHERE num = 1")(0))
            Assert.Equal("0102030405", p.Lire("hprim", "SELECT noTel FROM tableCode WHERE num = 1")(0))
            Assert.Contains("mode_test=True", File.ReadAllText(Path.Combine(p.Dossier, "Talmera.ini")))
            Ecran.Cliquer(Ecran.Trouver("Retour"))
            Assert.True(Ecran.Attendre("Terminer"))
            Ecran.Cliquer(Ecran.Trouver("Terminer"))
            Assert.True(Ecran.AttendreFin(p))

            OuvrirParametres(p)
            Ecran.Onglet(1)
            Assert.True(Ecran.Attendre("Cabinet du Parc"))
            Ecran.Onglet(2)
            Assert.True(Ecran.Attendre("0102030405"))
        End Using
    End Sub

    <Fact>
    Public Sub LeMedecinChoisiEstPreselectionneAuDemarrageSuivant()
        Using p As Programme = Installation()
            p.Lancer("DUPONT Jean")
            Ecran.Cliquer(Ecran.Trouver("DUPONT Jean"))
            Ecran.Touche("Down")
            Assert.True(Ecran.Attendre("MARTIN Paul"))
            Ecran.Menu()
            Assert.Contains("DernierConnecté=MARTIN Paul", File.ReadAllText(Path.Combine(p.Dossier, "Talmera.ini"), Text.Encoding.GetEncoding(1252)))
            Ecran.Cliquer(Ecran.Trouver("Terminer"))
            Assert.True(Ecran.AttendreFin(p))
            p.Lancer("MARTIN Paul")
        End Using
    End Sub

    ''' <summary>
    ''' Deux médecins supprimés l'un après l'autre de la liste de l'onglet Cabinet : chacun vide sa propre clé de
    ''' [Cabinet], même quand le premier a laissé sa place libre avant le second.
    ''' </summary>
    <Fact>
    Public Sub DeuxMedecinsSupprimesLUnApresLAutreQuittentTousDeuxLaListe()
        Using p As Programme = Installation()
            OuvrirParametres(p)
            Ecran.Onglet(1)
            Dim cadre As String = "Liste des m"
            For Each medecin As String In {"DUPONT,Jean", "MARTIN,Paul"}
                ' Le premier de la liste.
                Ecran.Cliquer(Ecran.Trouver(cadre, True), 40, 30)
                Ecran.Cliquer(Ecran.Trouver("Supprimer", parent:=cadre))
                Ecran.Cliquer(Ecran.Trouver("Yes"))
                Assert.True(Ecran.Jusqua(Function() Not File.ReadAllText(Path.Combine(p.Dossier, "Talmera.ini")).Contains(medecin)))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Supprimer, dans l'onglet Laboratoires, ne supprime que le laboratoire choisi : rien quand le choix a été
    ''' défait (clic hors de la liste), ni quand la liste vient d'être relue après une suppression.
    ''' </summary>
    <Fact>
    Public Sub SupprimerUnLaboratoireDemandeQuIlSoitChoisi()
        Using p As Programme = Installation()
            p.Executer("hprim", "INSERT INTO hprimLabo (nomLabo) VALUES ('LABO A'), ('LABO B')")
            OuvrirParametres(p)
            Dim liste As IntPtr = Ecran.Voisines(Ecran.Trouver("2 laboratoire(s)."))(0)
            Ecran.Cliquer(liste, 50, 30)
            Ecran.Cliquer(liste, 50, 250)
            Ecran.Cliquer(Ecran.Trouver("Supprimer", parent:="Laboratoires"))
            Ecran.Cliquer(Ecran.Trouver("OK"))
            Ecran.Cliquer(liste, 50, 30)
            Ecran.Cliquer(Ecran.Trouver("Supprimer", parent:="Laboratoires"))
            Ecran.Cliquer(Ecran.Trouver("Yes"))
            Assert.True(Ecran.Attendre("1 laboratoire(s)."))
            Ecran.Cliquer(Ecran.Trouver("Supprimer", parent:="Laboratoires"))
            Ecran.Cliquer(Ecran.Trouver("OK"))
            Assert.Equal({"LABO B"}, p.Lire("hprim", "SELECT nomLabo FROM hprimLabo").ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Les déverrouillages HPRIM et BIOSERVEUR de l'onglet Codes (leurs cadres montrés par les verrous de la base)
    ''' refusent un code vide et un code faux : la base reste verrouillée.
    ''' </summary>
    <Fact>
    Public Sub LesCodesHprimEtBioServeurRefusentUnCodeVideEtUnCodeFaux()
        Using p As Programme = Installation()
            OuvrirParametres(p)
            Ecran.Onglet(3)
            For Each cadre As String In {"Enregistrement pour le mode ""point", "Enregistrement pour le mode ""BIOSERVEUR"}
                LicenceTests.Refus(Ecran.Trouver("Valider", parent:=cadre))
                ' Après le refus du code vide, le curseur est dans la case du code.
                Ecran.Taper("12345")
                LicenceTests.Refus(Ecran.Trouver("Valider", parent:=cadre))
            Next
            Assert.Equal("True|True", p.Lire("hprim", "SELECT verrouHPRIM, verrouBioServ FROM tableCode WHERE num = 1")(0))
        End Using
    End Sub

End Class

''' <summary>
''' L'écran X du test vu comme un utilisateur : fenêtres (chaque contrôle Mono en est une, nommée par son texte),
''' clics et touches par l'extension XTest.
''' </summary>
Friend Module Ecran

    Private Class Fenetre
        Public Id As IntPtr
        Public Nom As String
        Public Parent As String
    End Class

    ''' <summary>Les fenêtres affichées (ou toutes, avec toutes), dans l'ordre de l'arbre (la plus haute en dernier).</summary>
    Private Function Affichees(Optional ByVal toutes As Boolean = False) As List(Of Fenetre)
        Dim liste As New List(Of Fenetre)
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Parcourir(d, XDefaultRootWindow(d), "", liste, toutes)
        XCloseDisplay(d)
        Return liste
    End Function

    Private Sub Parcourir(ByVal d As IntPtr, ByVal w As IntPtr, ByVal parent As String, ByVal liste As List(Of Fenetre), ByVal toutes As Boolean)
        Dim attributs(255) As Byte
        If XGetWindowAttributes(d, w, attributs) = 0 OrElse Not toutes And BitConverter.ToInt32(attributs, 92) <> 2 Then Exit Sub
        Dim nom As String = ""
        Dim p As IntPtr
        If XFetchName(d, w, p) <> 0 And p <> IntPtr.Zero Then
            nom = Marshal.PtrToStringAnsi(p)
            XFree(p)
        End If
        liste.Add(New Fenetre With {.Id = w, .Nom = nom, .Parent = parent})
        Dim racine, pere, enfants As IntPtr
        Dim n As UInteger
        If XQueryTree(d, w, racine, pere, enfants, n) = 0 Then Exit Sub
        For i As Integer = 0 To CInt(n) - 1
            Parcourir(d, Marshal.ReadIntPtr(enfants, i * IntPtr.Size), If(nom <> "", nom, parent), liste, toutes)
        Next
        If enfants <> IntPtr.Zero Then XFree(enfants)
    End Sub

    ''' <summary>Les noms de toutes les fenêtres X de l'écran, affichées ou non.</summary>
    Public Function Titres() As List(Of String)
        Return Affichees(True).Select(Function(f) f.Nom).ToList()
    End Function

    ''' <summary>Vrai dès que la condition l'est (relue tous les quarts de seconde), faux après secondes secondes.</summary>
    Public Function Jusqua(ByVal condition As Func(Of Boolean), Optional ByVal secondes As Integer = 20) As Boolean
        Dim fin As Date = Now.AddSeconds(secondes)
        Do
            If condition() Then Return True
            Threading.Thread.Sleep(250)
        Loop While Now < fin
        Return False
    End Function

    ''' <summary>La dernière fenêtre affichée de ce nom (ou qui commence par lui), sous un cadre qui commence par parent.</summary>
    Private Function Chercher(ByVal nom As String, ByVal debut As Boolean, ByVal parent As String) As Fenetre
        Return Affichees().LastOrDefault(Function(x) (x.Nom = nom Or (debut And x.Nom.StartsWith(nom))) And (parent Is Nothing OrElse x.Parent.StartsWith(parent)))
    End Function

    ''' <summary>La fenêtre que rend Chercher, attendue 20 secondes.</summary>
    Public Function Trouver(ByVal nom As String, Optional ByVal debut As Boolean = False, Optional ByVal parent As String = Nothing) As IntPtr
        Dim f As Fenetre = Nothing
        If Jusqua(Function()
                      f = Chercher(nom, debut, parent)
                      Return f IsNot Nothing
                  End Function) Then Return f.Id
        Throw New Xunit.Sdk.XunitException("Aucune fenêtre " & nom)
    End Function

    Public Function Attendre(ByVal nom As String, Optional ByVal secondes As Integer = 20) As Boolean
        Return Jusqua(Function() Affichees().Exists(Function(x) x.Nom = nom), secondes)
    End Function

    Public Function Nombre(ByVal nom As String) As Integer
        Return Affichees().Where(Function(x) x.Nom = nom).Count()
    End Function

    ''' <summary>Vrai dès que n fenêtres affichées portent ce nom (un message porte le titre du programme).</summary>
    Public Function AttendreNombre(ByVal nom As String, ByVal n As Integer, Optional ByVal secondes As Integer = 20) As Boolean
        Return Jusqua(Function() Nombre(nom) >= n, secondes)
    End Function

    ''' <summary>
    ''' Clique sur le bouton de ce nom (sous parent) jusqu'à ce que la fenêtre fenetre s'affiche : sans gestionnaire de
    ''' fenêtres, Mono perd parfois le premier clic sur une fenêtre neuve. Faux si elle ne vient pas en secondes secondes.
    ''' </summary>
    Public Function CliquerJusqua(ByVal bouton As String, ByVal fenetre As String, Optional ByVal parent As String = Nothing, Optional ByVal secondes As Integer = 60) As Boolean
        Dim fin As Date = Now.AddSeconds(secondes)
        Do
            Dim f As Fenetre = Chercher(bouton, False, parent)
            If f IsNot Nothing Then Cliquer(f.Id)
            If Attendre(fenetre, 10) Then Return True
        Loop While Now < fin
        Return False
    End Function

    ''' <summary>OK sur le choix du médecin, jusqu'au menu, que l'on agrandit.</summary>
    Public Sub Menu()
        Assert.True(CliquerJusqua("OK", "Mode d'utilisation", "TALMERA"))
        Agrandir("TALMERA - [Mode d'utilisation]")
    End Sub

    ''' <summary>Une installation neuve, lancée en français (les dates du programme sont jj/mm/aaaa).</summary>
    Public Function Installer() As Programme
        Environment.SetEnvironmentVariable("LANG", "fr_FR.UTF-8")
        Dim p As New Programme()
        File.WriteAllText(Path.Combine(p.Dossier, Path.GetFileName(p.Dossier)), "")
        Return p
    End Function

    ''' <summary>Vrai quand plus aucun processus ne tourne dans le dossier de p (repéré par le fichier que pose Installer).</summary>
    Public Function AttendreFin(ByVal p As Programme, Optional ByVal secondes As Integer = 20) As Boolean
        Return Jusqua(Function() Not Directory.GetDirectories("/proc").Any(Function(d) File.Exists(Path.Combine(d, "cwd", Path.GetFileName(p.Dossier)))), secondes)
    End Function

    ''' <summary>Les enfants du parent de w (w compris) dans l'ordre où X les empile, de bas en haut : (y, x, affichée, fenêtre).</summary>
    Private Function Soeurs(ByVal w As IntPtr) As List(Of Tuple(Of Integer, Integer, Boolean, IntPtr))
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim racine, pere, enfants As IntPtr
        Dim n As UInteger
        XQueryTree(d, w, racine, pere, enfants, n)
        If enfants <> IntPtr.Zero Then XFree(enfants)
        XQueryTree(d, pere, racine, pere, enfants, n)
        Dim v As New List(Of Tuple(Of Integer, Integer, Boolean, IntPtr))
        Dim attributs(255) As Byte
        For i As Integer = 0 To CInt(n) - 1
            Dim e As IntPtr = Marshal.ReadIntPtr(enfants, i * IntPtr.Size)
            XGetWindowAttributes(d, e, attributs)
            v.Add(Tuple.Create(BitConverter.ToInt32(attributs, 4), BitConverter.ToInt32(attributs, 0), BitConverter.ToInt32(attributs, 92) = 2, e))
        Next
        XFree(enfants)
        XCloseDisplay(d)
        Return v
    End Function

    ''' <summary>Les autres enfants du parent de w, de haut en bas puis de gauche à droite (les contrôles sans texte
    ''' à côté de l'étiquette w).</summary>
    Public Function Voisines(ByVal w As IntPtr) As List(Of IntPtr)
        Return Soeurs(w).Where(Function(t) t.Item4 <> w).OrderBy(Function(t) t.Item1).ThenBy(Function(t) t.Item2).Select(Function(t) t.Item4).ToList()
    End Function

    ''' <summary>Vrai quand la fenêtre de ce nom est la plus haute de ses sœurs affichées (une fenêtre fille MDI devant les autres).</summary>
    Public Function Devant(ByVal nom As String) As Boolean
        Dim w As IntPtr = Trouver(nom)
        Return Soeurs(w).Last(Function(t) t.Item3).Item4 = w
    End Function

    ''' <summary>Un clic (fois clics : double clic…) au point (x, y) de w, son centre par défaut.</summary>
    Public Sub Cliquer(ByVal w As IntPtr, Optional ByVal x As Integer = -1, Optional ByVal y As Integer = -1, Optional ByVal fois As Integer = 1)
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim attributs(255) As Byte
        XGetWindowAttributes(d, w, attributs)
        If x < 0 Then x = BitConverter.ToInt32(attributs, 8) \ 2
        If y < 0 Then y = BitConverter.ToInt32(attributs, 12) \ 2
        Dim ex, ey As Integer
        Dim enfant As IntPtr
        XTranslateCoordinates(d, w, XDefaultRootWindow(d), x, y, ex, ey, enfant)
        XTestFakeMotionEvent(d, -1, ex, ey, IntPtr.Zero)
        For i As Integer = 1 To fois
            XTestFakeButtonEvent(d, 1, 1, IntPtr.Zero)
            XTestFakeButtonEvent(d, 1, 0, IntPtr.Zero)
        Next
        XFlush(d)
        XCloseDisplay(d)
        Threading.Thread.Sleep(700)
    End Sub

    ''' <summary>L'onglet n (depuis 0) des paramètres : clic sur le premier, puis flèche droite.</summary>
    Public Sub Onglet(ByVal n As Integer)
        Dim pages As String() = {"Laboratoires", "Cabinet - m", "Divers", "Codes", "API Crypt", "MSSant"}
        Dim page As IntPtr = Affichees().Last(Function(x) pages.Any(Function(nom) x.Nom.StartsWith(nom))).Id
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim racine, onglets, enfants As IntPtr
        Dim nb As UInteger
        XQueryTree(d, page, racine, onglets, enfants, nb)
        XFree(enfants)
        XCloseDisplay(d)
        Cliquer(onglets, 20, 8)
        For i As Integer = 1 To n
            Touche("Right")
        Next
    End Sub

    ''' <summary>Comme un gestionnaire de fenêtres, la fenêtre principale prend l'écran.</summary>
    Public Sub Agrandir(ByVal nom As String)
        Dim w As IntPtr = Trouver(nom)
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        XMoveResizeWindow(d, w, 0, 0, 1280, 1000)
        XFlush(d)
        XCloseDisplay(d)
        Threading.Thread.Sleep(1500)
    End Sub

    ''' <summary>Une touche (keysym X), "ctrl+" devant pour la tenir avec Control.</summary>
    Public Sub Touche(ByVal keysym As String)
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim ctrl As UInteger = XKeysymToKeycode(d, XStringToKeysym("Control_L"))
        If keysym.StartsWith("ctrl+") Then XTestFakeKeyEvent(d, ctrl, 1, IntPtr.Zero)
        Appuyer(d, keysym.Replace("ctrl+", ""), False)
        If keysym.StartsWith("ctrl+") Then XTestFakeKeyEvent(d, ctrl, 0, IntPtr.Zero)
        XFlush(d)
        XCloseDisplay(d)
        Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>Du texte de lettres, chiffres et espaces.</summary>
    Public Sub Taper(ByVal texte As String)
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        For Each c As Char In texte
            Appuyer(d, If(c = " "c, "space", c.ToString()), Char.IsUpper(c))
            XFlush(d)
            Threading.Thread.Sleep(40)
        Next
        XCloseDisplay(d)
        Threading.Thread.Sleep(300)
    End Sub

    ''' <summary>Le texte du presse-papiers (CLIPBOARD en UTF-8), demandé à son propriétaire par une fenêtre du test ; "" sans réponse.</summary>
    Public Function PressePapiers() As String
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim w As IntPtr = XCreateSimpleWindow(d, XDefaultRootWindow(d), 0, 0, 1, 1, 0, IntPtr.Zero, IntPtr.Zero)
        Dim propriete As IntPtr = XInternAtom(d, "TALMERA_TEST", 0)
        XConvertSelection(d, XInternAtom(d, "CLIPBOARD", 0), XInternAtom(d, "UTF8_STRING", 0), propriete, w, IntPtr.Zero)
        XFlush(d)
        Dim evenement(191) As Byte
        Dim texte As String = ""
        If Jusqua(Function() XCheckTypedWindowEvent(d, w, 31, evenement) <> 0, 5) Then
            Dim type, n, reste, p As IntPtr
            Dim format As Integer
            If XGetWindowProperty(d, w, propriete, IntPtr.Zero, New IntPtr(1000000), 1, IntPtr.Zero, type, format, n, reste, p) = 0 And p <> IntPtr.Zero Then
                Dim octets(n.ToInt32() - 1) As Byte
                Marshal.Copy(p, octets, 0, octets.Length)
                texte = Text.Encoding.UTF8.GetString(octets)
                XFree(p)
            End If
        End If
        XDestroyWindow(d, w)
        XCloseDisplay(d)
        Return texte
    End Function

    Private Sub Appuyer(ByVal d As IntPtr, ByVal keysym As String, ByVal majuscule As Boolean)
        Dim shift As UInteger = XKeysymToKeycode(d, XStringToKeysym("Shift_L"))
        Dim code As UInteger = XKeysymToKeycode(d, XStringToKeysym(keysym))
        If majuscule Then XTestFakeKeyEvent(d, shift, 1, IntPtr.Zero)
        XTestFakeKeyEvent(d, code, 1, IntPtr.Zero)
        XTestFakeKeyEvent(d, code, 0, IntPtr.Zero)
        If majuscule Then XTestFakeKeyEvent(d, shift, 0, IntPtr.Zero)
    End Sub

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal nom As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal d As IntPtr) As Integer
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal d As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByRef racine As IntPtr, ByRef parent As IntPtr, ByRef enfants As IntPtr, ByRef n As UInteger) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByRef nom As IntPtr) As Integer
    Private Declare Function XGetWindowAttributes Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByVal attributs As Byte()) As Integer
    Private Declare Function XTranslateCoordinates Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByVal dest As IntPtr, ByVal x As Integer, ByVal y As Integer, ByRef dx As Integer, ByRef dy As Integer, ByRef enfant As IntPtr) As Integer
    Private Declare Function XMoveResizeWindow Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal largeur As UInteger, ByVal hauteur As UInteger) As Integer
    Private Declare Function XFree Lib "libX11.so.6" (ByVal p As IntPtr) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (ByVal d As IntPtr) As Integer
    Private Declare Ansi Function XStringToKeysym Lib "libX11.so.6" (ByVal s As String) As IntPtr
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (ByVal d As IntPtr, ByVal k As IntPtr) As Byte
    Private Declare Ansi Function XInternAtom Lib "libX11.so.6" (ByVal d As IntPtr, ByVal nom As String, ByVal existant As Integer) As IntPtr
    Private Declare Function XCreateSimpleWindow Lib "libX11.so.6" (ByVal d As IntPtr, ByVal parent As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal largeur As UInteger, ByVal hauteur As UInteger, ByVal bord As UInteger, ByVal couleurBord As IntPtr, ByVal fond As IntPtr) As IntPtr
    Private Declare Function XDestroyWindow Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr) As Integer
    Private Declare Function XConvertSelection Lib "libX11.so.6" (ByVal d As IntPtr, ByVal selection As IntPtr, ByVal cible As IntPtr, ByVal propriete As IntPtr, ByVal demandeur As IntPtr, ByVal temps As IntPtr) As Integer
    Private Declare Function XCheckTypedWindowEvent Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByVal type As Integer, ByVal evenement As Byte()) As Integer
    Private Declare Function XGetWindowProperty Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByVal propriete As IntPtr, ByVal debut As IntPtr, ByVal longueur As IntPtr, ByVal effacer As Integer, ByVal typeVoulu As IntPtr, ByRef type As IntPtr, ByRef format As Integer, ByRef n As IntPtr, ByRef reste As IntPtr, ByRef valeur As IntPtr) As Integer
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (ByVal d As IntPtr, ByVal code As UInteger, ByVal presse As Integer, ByVal delai As IntPtr) As Integer
    Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (ByVal d As IntPtr, ByVal ecran As Integer, ByVal x As Integer, ByVal y As Integer, ByVal delai As IntPtr) As Integer
    Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (ByVal d As IntPtr, ByVal bouton As UInteger, ByVal presse As Integer, ByVal delai As IntPtr) As Integer

End Module
