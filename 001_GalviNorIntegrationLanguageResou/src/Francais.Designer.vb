Option Strict On
Option Explicit On



'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Partial Friend Class Francais
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalviNor.Integration.LanguageResources.Francais", GetType(Francais).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Endommagé.
    '''</summary>
    Friend Shared ReadOnly Property STR_100() As String
        Get
            Return ResourceManager.GetString("STR_100", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner le type de source bathymétrique.
    '''</summary>
    Friend Shared ReadOnly Property STR_10000() As String
        Get
            Return ResourceManager.GetString("STR_10000", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner le type de source hydrodynamique.
    '''</summary>
    Friend Shared ReadOnly Property STR_10001() As String
        Get
            Return ResourceManager.GetString("STR_10001", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner le type de source hydrologique.
    '''</summary>
    Friend Shared ReadOnly Property STR_10002() As String
        Get
            Return ResourceManager.GetString("STR_10002", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner le type de source sédimentaire.
    '''</summary>
    Friend Shared ReadOnly Property STR_10003() As String
        Get
            Return ResourceManager.GetString("STR_10003", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner le type de source suevey.
    '''</summary>
    Friend Shared ReadOnly Property STR_10004() As String
        Get
            Return ResourceManager.GetString("STR_10004", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer le diamètre du cercle.
    '''</summary>
    Friend Shared ReadOnly Property STR_10005() As String
        Get
            Return ResourceManager.GetString("STR_10005", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la valeur de dépôt.
    '''</summary>
    Friend Shared ReadOnly Property STR_10006() As String
        Get
            Return ResourceManager.GetString("STR_10006", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la valeur d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10007() As String
        Get
            Return ResourceManager.GetString("STR_10007", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la concentration de dépôt.
    '''</summary>
    Friend Shared ReadOnly Property STR_10008() As String
        Get
            Return ResourceManager.GetString("STR_10008", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la concentration d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10009() As String
        Get
            Return ResourceManager.GetString("STR_10009", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le .
    '''</summary>
    Friend Shared ReadOnly Property STR_1001() As String
        Get
            Return ResourceManager.GetString("STR_1001", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer le coeficient de dépôt.
    '''</summary>
    Friend Shared ReadOnly Property STR_10010() As String
        Get
            Return ResourceManager.GetString("STR_10010", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer le coeficient d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10011() As String
        Get
            Return ResourceManager.GetString("STR_10011", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir la formule de dépôt.
    '''</summary>
    Friend Shared ReadOnly Property STR_10012() As String
        Get
            Return ResourceManager.GetString("STR_10012", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir la formule d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10013() As String
        Get
            Return ResourceManager.GetString("STR_10013", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir la méthode de calcul de la concentration de sortie d&apos;un composé libre.
    '''</summary>
    Friend Shared ReadOnly Property STR_10014() As String
        Get
            Return ResourceManager.GetString("STR_10014", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la formule de dégratation de composé libre.
    '''</summary>
    Friend Shared ReadOnly Property STR_10015() As String
        Get
            Return ResourceManager.GetString("STR_10015", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner la méthode de calcul de la concentration de sortie d&apos;un composé particulaire.
    '''</summary>
    Friend Shared ReadOnly Property STR_10016() As String
        Get
            Return ResourceManager.GetString("STR_10016", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner la méthode de calcul du coeficient de dégradation à partir de composés particulatires.
    '''</summary>
    Friend Shared ReadOnly Property STR_10017() As String
        Get
            Return ResourceManager.GetString("STR_10017", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner la relation de calcul de la vitesse de partage du composé de sortie parricilaire.
    '''</summary>
    Friend Shared ReadOnly Property STR_10018() As String
        Get
            Return ResourceManager.GetString("STR_10018", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner les polluants à inclure dans les calculs.
    '''</summary>
    Friend Shared ReadOnly Property STR_10019() As String
        Get
            Return ResourceManager.GetString("STR_10019", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir la méthode d&apos;interpolation temporelle.
    '''</summary>
    Friend Shared ReadOnly Property STR_1002() As String
        Get
            Return ResourceManager.GetString("STR_1002", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la vitesse de chute des sédiments considérés cohesifs.
    '''</summary>
    Friend Shared ReadOnly Property STR_10020() As String
        Get
            Return ResourceManager.GetString("STR_10020", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier la température.
    '''</summary>
    Friend Shared ReadOnly Property STR_10021() As String
        Get
            Return ResourceManager.GetString("STR_10021", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la conductivité.
    '''</summary>
    Friend Shared ReadOnly Property STR_10022() As String
        Get
            Return ResourceManager.GetString("STR_10022", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La concentration libre dégradée ne peut être supérieure à la concentration libre de sortie de la cellule..
    '''</summary>
    Friend Shared ReadOnly Property STR_10023() As String
        Get
            Return ResourceManager.GetString("STR_10023", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le module d&apos;exécution n&apos;effectue aucun calcul car les vitesses verticales prennent une valeur constante nulle.
    '''</summary>
    Friend Shared ReadOnly Property STR_10024() As String
        Get
            Return ResourceManager.GetString("STR_10024", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Erreur.
    '''</summary>
    Friend Shared ReadOnly Property STR_10025() As String
        Get
            Return ResourceManager.GetString("STR_10025", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Problème y est survenue.
    '''</summary>
    Friend Shared ReadOnly Property STR_10026() As String
        Get
            Return ResourceManager.GetString("STR_10026", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le p,é,pch,ph doit être compris entre 0 et 90°.
    '''</summary>
    Friend Shared ReadOnly Property STR_10027() As String
        Get
            Return ResourceManager.GetString("STR_10027", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le p,inc, pchinc et ph doit être supérieure à 0°.
    '''</summary>
    Friend Shared ReadOnly Property STR_10028() As String
        Get
            Return ResourceManager.GetString("STR_10028", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le p,é,pch,p doit être compris entre 0 et 180°.
    '''</summary>
    Friend Shared ReadOnly Property STR_10029() As String
        Get
            Return ResourceManager.GetString("STR_10029", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une valeur à passer dans l&apos;équation de la vitesse de chute des sédiments.
    '''</summary>
    Friend Shared ReadOnly Property STR_1003() As String
        Get
            Return ResourceManager.GetString("STR_1003", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le p,inc, pchinc et p doit être supérieure ou égale à 0°.
    '''</summary>
    Friend Shared ReadOnly Property STR_10030() As String
        Get
            Return ResourceManager.GetString("STR_10030", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur de tau critique associée à l&apos;érosion doit être fournie.
    '''</summary>
    Friend Shared ReadOnly Property STR_10031() As String
        Get
            Return ResourceManager.GetString("STR_10031", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur du tau critique maximal associé au dépôt doit être fournie.
    '''</summary>
    Friend Shared ReadOnly Property STR_10032() As String
        Get
            Return ResourceManager.GetString("STR_10032", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur du tau critique minimal associé au dépôt doit être fournie.
    '''</summary>
    Friend Shared ReadOnly Property STR_10033() As String
        Get
            Return ResourceManager.GetString("STR_10033", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la valeur critique minimale d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10034() As String
        Get
            Return ResourceManager.GetString("STR_10034", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la valeur critique maximale d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10035() As String
        Get
            Return ResourceManager.GetString("STR_10035", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la valeur critique minimal du dépôt.
    '''</summary>
    Friend Shared ReadOnly Property STR_10036() As String
        Get
            Return ResourceManager.GetString("STR_10036", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la valeur critique maximale du dépôt.
    '''</summary>
    Friend Shared ReadOnly Property STR_10037() As String
        Get
            Return ResourceManager.GetString("STR_10037", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le taux maximal de dégradation du composé libre ne peut pas être inférieur au taux minimal de dégradation..
    '''</summary>
    Friend Shared ReadOnly Property STR_10038() As String
        Get
            Return ResourceManager.GetString("STR_10038", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez fournir une valeur de vitesse de chute des sédiments cohésifs..
    '''</summary>
    Friend Shared ReadOnly Property STR_10039() As String
        Get
            Return ResourceManager.GetString("STR_10039", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer un ratio de dégradation constant..
    '''</summary>
    Friend Shared ReadOnly Property STR_1004() As String
        Get
            Return ResourceManager.GetString("STR_1004", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le taux de dégradation minimal du composé particulaire ne peut pas être inférieure ou inférieure au taux minimal de dégradation du composé libre..
    '''</summary>
    Friend Shared ReadOnly Property STR_10040() As String
        Get
            Return ResourceManager.GetString("STR_10040", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir un identifiant unique entre chaque composé. ID=0 est réservé pour les sédiments mais vous devriez commencer par 1.
    '''</summary>
    Friend Shared ReadOnly Property STR_10041() As String
        Get
            Return ResourceManager.GetString("STR_10041", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez inclure au moins un émetteur.
    '''</summary>
    Friend Shared ReadOnly Property STR_10042() As String
        Get
            Return ResourceManager.GetString("STR_10042", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir minimum 1 formule de calcul du TSM.
    '''</summary>
    Friend Shared ReadOnly Property STR_10043() As String
        Get
            Return ResourceManager.GetString("STR_10043", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez se diriger vers l&apos;onglet &quot;Paramètres Hydrodynamique&quot; et cliquer sur le bouton &quot;Charger les données hydrodynamiques&quot; afin de les compiler. Attention, si aucune modification n&apos;a été effectuée depuis la dernière compilation, cette étape ne sera plus obligatoire..
    '''</summary>
    Friend Shared ReadOnly Property STR_10044() As String
        Get
            Return ResourceManager.GetString("STR_10044", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Il n&apos;existe aucun fichier hydrodynamique valide..
    '''</summary>
    Friend Shared ReadOnly Property STR_10045() As String
        Get
            Return ResourceManager.GetString("STR_10045", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Désolé, mais le module d&apos;exécution requiert des données hydrodynamiques qui sont construites dans le module &apos;Data Aggregator&apos;. Veuillez construire les données et ajouter les données hydrodynamiques à l&apos;onglet &apos;module d&apos;exécution/ Paramètres Hydrodynamique/ Fichiers hydrodynamiques existants&apos; avant d&apos;éxécuter le module de particules..
    '''</summary>
    Friend Shared ReadOnly Property STR_10046() As String
        Get
            Return ResourceManager.GetString("STR_10046", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le répertoire où situe vos fichiers cad est manquant..
    '''</summary>
    Friend Shared ReadOnly Property STR_10047() As String
        Get
            Return ResourceManager.GetString("STR_10047", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La projection du système de coordonnées de référence doit être spécifié entre la ou les données hydrodynamiques et subséquemment les données hydrologiques, d&apos;érosion, de bathymétrie.
    '''</summary>
    Friend Shared ReadOnly Property STR_10048() As String
        Get
            Return ResourceManager.GetString("STR_10048", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez composer la grille hydrodynamique incluant le code ID pour utiliser ce module de manière pertinente..
    '''</summary>
    Friend Shared ReadOnly Property STR_10049() As String
        Get
            Return ResourceManager.GetString("STR_10049", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une ou plusieurs valeurs de la conductivité d&apos;eau douce..
    '''</summary>
    Friend Shared ReadOnly Property STR_1005() As String
        Get
            Return ResourceManager.GetString("STR_1005", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier minimalement une formule de dépôt et d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10050() As String
        Get
            Return ResourceManager.GetString("STR_10050", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La concentration maximale associée à l&apos;érosion doit être spécifiée.
    '''</summary>
    Friend Shared ReadOnly Property STR_10051() As String
        Get
            Return ResourceManager.GetString("STR_10051", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La concentration minimale associée à l&apos;érosion doit être spécifiée.
    '''</summary>
    Friend Shared ReadOnly Property STR_10052() As String
        Get
            Return ResourceManager.GetString("STR_10052", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur de la concentration minimale associée à l&apos;érosion doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10053() As String
        Get
            Return ResourceManager.GetString("STR_10053", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur de la concentration maximale associée à l&apos;érosion doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10054() As String
        Get
            Return ResourceManager.GetString("STR_10054", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant le taux de dégradation maximum doit être fourni..
    '''</summary>
    Friend Shared ReadOnly Property STR_10055() As String
        Get
            Return ResourceManager.GetString("STR_10055", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez fournir une valeur à associer au composé en bouchon..
    '''</summary>
    Friend Shared ReadOnly Property STR_10056() As String
        Get
            Return ResourceManager.GetString("STR_10056", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Il n&apos;existe aucun fichier hydrologique valide..
    '''</summary>
    Friend Shared ReadOnly Property STR_10057() As String
        Get
            Return ResourceManager.GetString("STR_10057", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez fournir au moins la concentration à inclure..
    '''</summary>
    Friend Shared ReadOnly Property STR_10058() As String
        Get
            Return ResourceManager.GetString("STR_10058", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier une dimension.
    '''</summary>
    Friend Shared ReadOnly Property STR_10059() As String
        Get
            Return ResourceManager.GetString("STR_10059", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 2.
    '''</summary>
    Friend Shared ReadOnly Property STR_1006() As String
        Get
            Return ResourceManager.GetString("STR_1006", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier une dimension inférieure.
    '''</summary>
    Friend Shared ReadOnly Property STR_10060() As String
        Get
            Return ResourceManager.GetString("STR_10060", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier une dimension supérieure.
    '''</summary>
    Friend Shared ReadOnly Property STR_10061() As String
        Get
            Return ResourceManager.GetString("STR_10061", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez inclure au moins une dimension.
    '''</summary>
    Friend Shared ReadOnly Property STR_10062() As String
        Get
            Return ResourceManager.GetString("STR_10062", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir minimum 1 formule d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10063() As String
        Get
            Return ResourceManager.GetString("STR_10063", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir minimum 1 formule de dépôt.
    '''</summary>
    Friend Shared ReadOnly Property STR_10064() As String
        Get
            Return ResourceManager.GetString("STR_10064", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir minimum 1 méthode de calcul de particules.
    '''</summary>
    Friend Shared ReadOnly Property STR_10065() As String
        Get
            Return ResourceManager.GetString("STR_10065", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une vitesse de chute des sediments cohesifs.
    '''</summary>
    Friend Shared ReadOnly Property STR_10066() As String
        Get
            Return ResourceManager.GetString("STR_10066", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez inclure au moins une concentration.
    '''</summary>
    Friend Shared ReadOnly Property STR_10067() As String
        Get
            Return ResourceManager.GetString("STR_10067", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour la concentration de dépôt.
    '''</summary>
    Friend Shared ReadOnly Property STR_10068() As String
        Get
            Return ResourceManager.GetString("STR_10068", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour la concentration d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10069() As String
        Get
            Return ResourceManager.GetString("STR_10069", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour le coeficient de dépôt.
    '''</summary>
    Friend Shared ReadOnly Property STR_1007() As String
        Get
            Return ResourceManager.GetString("STR_1007", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour le coeficient d&apos;érosion.
    '''</summary>
    Friend Shared ReadOnly Property STR_10070() As String
        Get
            Return ResourceManager.GetString("STR_10070", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une vitesse de chute des sédiments cohésifs..
    '''</summary>
    Friend Shared ReadOnly Property STR_10071() As String
        Get
            Return ResourceManager.GetString("STR_10071", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer un ratio de dégradation constant..
    '''</summary>
    Friend Shared ReadOnly Property STR_10072() As String
        Get
            Return ResourceManager.GetString("STR_10072", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Selon la formule d&apos;érosion choisie, il vous ai requis de spécifier une ou plusieurs concentrations que vous avez régistrer dans l&apos;environnement dans lequelles le polluant est contenue, soit dans l&apos;eau, le sédiment, etc..
    '''</summary>
    Friend Shared ReadOnly Property STR_10073() As String
        Get
            Return ResourceManager.GetString("STR_10073", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner au moins une méthode de calcul de particules..
    '''</summary>
    Friend Shared ReadOnly Property STR_10074() As String
        Get
            Return ResourceManager.GetString("STR_10074", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour le rayon du cercle..
    '''</summary>
    Friend Shared ReadOnly Property STR_10075() As String
        Get
            Return ResourceManager.GetString("STR_10075", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner au moins une formule de calcul du TSM..
    '''</summary>
    Friend Shared ReadOnly Property STR_10076() As String
        Get
            Return ResourceManager.GetString("STR_10076", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour la valeur maximale de dégradation..
    '''</summary>
    Friend Shared ReadOnly Property STR_10077() As String
        Get
            Return ResourceManager.GetString("STR_10077", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour la valeur minimale de dégradation..
    '''</summary>
    Friend Shared ReadOnly Property STR_10078() As String
        Get
            Return ResourceManager.GetString("STR_10078", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour la valeur minimale de dégradation particulaire..
    '''</summary>
    Friend Shared ReadOnly Property STR_10079() As String
        Get
            Return ResourceManager.GetString("STR_10079", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Selon la formule de calcul de la vitesse de chute des sédiments choisie, il vous ai requis de spécifier une température. Veuillez spécifier une valeur admissible par la formule fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_1008() As String
        Get
            Return ResourceManager.GetString("STR_1008", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrée pour la valeur critique maximale du dépôt..
    '''</summary>
    Friend Shared ReadOnly Property STR_10080() As String
        Get
            Return ResourceManager.GetString("STR_10080", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrée pour la valeur critique minimale du dépôt..
    '''</summary>
    Friend Shared ReadOnly Property STR_10081() As String
        Get
            Return ResourceManager.GetString("STR_10081", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour la vitesse de chute du sédiments cohésifs..
    '''</summary>
    Friend Shared ReadOnly Property STR_10082() As String
        Get
            Return ResourceManager.GetString("STR_10082", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour la valeur critique minimale d&apos;érosion..
    '''</summary>
    Friend Shared ReadOnly Property STR_10083() As String
        Get
            Return ResourceManager.GetString("STR_10083", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mauvaise valeur entrer pour la valeur critique maximale d&apos;érosion..
    '''</summary>
    Friend Shared ReadOnly Property STR_10084() As String
        Get
            Return ResourceManager.GetString("STR_10084", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La concentration maximale associée au dépôt doit être spécifiée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10085() As String
        Get
            Return ResourceManager.GetString("STR_10085", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La concentration minimale associée au dépôt doit être spécifiée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10086() As String
        Get
            Return ResourceManager.GetString("STR_10086", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur de la concentration minimale de dépôt doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10087() As String
        Get
            Return ResourceManager.GetString("STR_10087", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur de la concentration maximale de dépôt doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10088() As String
        Get
            Return ResourceManager.GetString("STR_10088", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez composer une liste &quot;Ordonnée&quot; des fichiers que vous vous apprêtez à inclure dans l&apos;ensemble temporelle d&apos;interpolation.
    '''</summary>
    Friend Shared ReadOnly Property STR_10089() As String
        Get
            Return ResourceManager.GetString("STR_10089", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer le taux minimum de dégradation composé associée au composé.
    '''</summary>
    Friend Shared ReadOnly Property STR_1009() As String
        Get
            Return ResourceManager.GetString("STR_1009", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une valeur de vitesse de chute pour les sédiments cohésifs..
    '''</summary>
    Friend Shared ReadOnly Property STR_10090() As String
        Get
            Return ResourceManager.GetString("STR_10090", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une valeur réaliste de droplet..
    '''</summary>
    Friend Shared ReadOnly Property STR_10091() As String
        Get
            Return ResourceManager.GetString("STR_10091", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier décrivant le ratio de dégradation composé doit être spécifié.
    '''</summary>
    Friend Shared ReadOnly Property STR_10092() As String
        Get
            Return ResourceManager.GetString("STR_10092", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le point de change est déjà présent ou est déjà contenu dans la liste.
    '''</summary>
    Friend Shared ReadOnly Property STR_10093() As String
        Get
            Return ResourceManager.GetString("STR_10093", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer au moins un identifiant unique.
    '''</summary>
    Friend Shared ReadOnly Property STR_10094() As String
        Get
            Return ResourceManager.GetString("STR_10094", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez inclure au moins un composé.
    '''</summary>
    Friend Shared ReadOnly Property STR_10095() As String
        Get
            Return ResourceManager.GetString("STR_10095", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer au moins une formule de dégradation.
    '''</summary>
    Friend Shared ReadOnly Property STR_10096() As String
        Get
            Return ResourceManager.GetString("STR_10096", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer au moins une méthode de calcul des particules..
    '''</summary>
    Friend Shared ReadOnly Property STR_10097() As String
        Get
            Return ResourceManager.GetString("STR_10097", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Désolé, mais le module d&apos;exécution requiert des données de particules qui sont construites dans le module &apos;Data Aggregator&apos;. Veuillez construire les données et ajouter les données de particules à l&apos;onglet &apos;module d&apos;exécution/Paramètres de particules/Fichiers de particules existants&apos; avant d&apos;éxécuter le module..
    '''</summary>
    Friend Shared ReadOnly Property STR_10098() As String
        Get
            Return ResourceManager.GetString("STR_10098", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir au moins une méthode de calcul de la concentration de sediment..
    '''</summary>
    Friend Shared ReadOnly Property STR_10099() As String
        Get
            Return ResourceManager.GetString("STR_10099", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Manquant.
    '''</summary>
    Friend Shared ReadOnly Property STR_101() As String
        Get
            Return ResourceManager.GetString("STR_101", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez inclure une méthode de calcul de particules .
    '''</summary>
    Friend Shared ReadOnly Property STR_1010() As String
        Get
            Return ResourceManager.GetString("STR_1010", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir au moins une relation de calcul de la vitesse de partage..
    '''</summary>
    Friend Shared ReadOnly Property STR_10100() As String
        Get
            Return ResourceManager.GetString("STR_10100", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez trier en ordre croissant la pofondeur..
    '''</summary>
    Friend Shared ReadOnly Property STR_10101() As String
        Get
            Return ResourceManager.GetString("STR_10101", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La projection du système de coordonnées de référence doit être spécifié entre la ou les données hydrodynamiques et Subséquemment les données hydrologiques, d&apos;érosion, de bathymétrie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10102() As String
        Get
            Return ResourceManager.GetString("STR_10102", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez composer la grille hydrodynamique incluant le code ID pour utiliser ce module de manière pertinente..
    '''</summary>
    Friend Shared ReadOnly Property STR_10103() As String
        Get
            Return ResourceManager.GetString("STR_10103", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier décrivant le ratio de dégradation composé doit être spécifié..
    '''</summary>
    Friend Shared ReadOnly Property STR_10104() As String
        Get
            Return ResourceManager.GetString("STR_10104", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La projection du système de coordonnées de référence doit être spécifié entre la ou les données hydrodynamiques et subséquemment les données hydrologiques, d&apos;érosion, de bathymétrie.
    '''</summary>
    Friend Shared ReadOnly Property STR_10105() As String
        Get
            Return ResourceManager.GetString("STR_10105", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez composer la grille hydrodynamique incluant le code ID pour utiliser ce module de manière pertinente..
    '''</summary>
    Friend Shared ReadOnly Property STR_10106() As String
        Get
            Return ResourceManager.GetString("STR_10106", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier décrivant le ratio de dégradation composé doit être spécifié..
    '''</summary>
    Friend Shared ReadOnly Property STR_10107() As String
        Get
            Return ResourceManager.GetString("STR_10107", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer un coefficient de dégradation valide..
    '''</summary>
    Friend Shared ReadOnly Property STR_10108() As String
        Get
            Return ResourceManager.GetString("STR_10108", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Désolé, mais le module d&apos;exécution requiert des données de particules qui sont construites dans le module &apos;Data Aggregator&apos;. Veuillez construire les données et ajouter les données de particules à l&apos;onglet &apos;module d&apos;exécution/Paramètres de particules/Fichiers de particules existants&apos; avant d&apos;éxécuter le module..
    '''</summary>
    Friend Shared ReadOnly Property STR_10109() As String
        Get
            Return ResourceManager.GetString("STR_10109", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1011() As String
        Get
            Return ResourceManager.GetString("STR_1011", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier contenant le nombre de particules à l&apos;entrée doit être spécifié..
    '''</summary>
    Friend Shared ReadOnly Property STR_10110() As String
        Get
            Return ResourceManager.GetString("STR_10110", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La projection du système de coordonnées de référence doit être spécifié entre la ou les données hydrodynamiques et subséquemment les données hydrologiques, d&apos;érosion, de bathymétrie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10111() As String
        Get
            Return ResourceManager.GetString("STR_10111", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez composer la grille hydrodynamique incluant le code ID pour utiliser ce module de manière pertinente..
    '''</summary>
    Friend Shared ReadOnly Property STR_10112() As String
        Get
            Return ResourceManager.GetString("STR_10112", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur du tau critique associée au dépôt doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10113() As String
        Get
            Return ResourceManager.GetString("STR_10113", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le coeficient associé au dépôt doit être spécifié..
    '''</summary>
    Friend Shared ReadOnly Property STR_10114() As String
        Get
            Return ResourceManager.GetString("STR_10114", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur du coeficient associé au dépôt doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10115() As String
        Get
            Return ResourceManager.GetString("STR_10115", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le coeficient associé à l&apos;érosion doit être spécifiéel.
    '''</summary>
    Friend Shared ReadOnly Property STR_10116() As String
        Get
            Return ResourceManager.GetString("STR_10116", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur du coeficient associée à l&apos;érosion doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10117() As String
        Get
            Return ResourceManager.GetString("STR_10117", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le composé particulaire a été déclaré comme soluble et ne peut pas être associé à l&apos;érosion..
    '''</summary>
    Friend Shared ReadOnly Property STR_10118() As String
        Get
            Return ResourceManager.GetString("STR_10118", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le composé particulaire a été déclaré comme soluble et ne peut pas être associé au dépôt..
    '''</summary>
    Friend Shared ReadOnly Property STR_10119() As String
        Get
            Return ResourceManager.GetString("STR_10119", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur de la concentration maximale de sédiment doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_1012() As String
        Get
            Return ResourceManager.GetString("STR_1012", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La concentration associée à l&apos;érosion doit être spécifiée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10120() As String
        Get
            Return ResourceManager.GetString("STR_10120", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur de la concentration associée à l&apos;érosion doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10121() As String
        Get
            Return ResourceManager.GetString("STR_10121", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La concentration associée au dépôt doit être spécifiée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10122() As String
        Get
            Return ResourceManager.GetString("STR_10122", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier contenant la vitesse de chute des particules toxiques doit être spécifié..
    '''</summary>
    Friend Shared ReadOnly Property STR_10123() As String
        Get
            Return ResourceManager.GetString("STR_10123", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur de la vitesse de chute des particules toxiques doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10124() As String
        Get
            Return ResourceManager.GetString("STR_10124", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant le diamètre caractéristique de la population décrite doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10125() As String
        Get
            Return ResourceManager.GetString("STR_10125", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La densité absolue est inférieure à la densité relative de la population décrite..
    '''</summary>
    Friend Shared ReadOnly Property STR_10126() As String
        Get
            Return ResourceManager.GetString("STR_10126", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez inclure au moins un composé..
    '''</summary>
    Friend Shared ReadOnly Property STR_10127() As String
        Get
            Return ResourceManager.GetString("STR_10127", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;identifiant doit être spécifié..
    '''</summary>
    Friend Shared ReadOnly Property STR_10128() As String
        Get
            Return ResourceManager.GetString("STR_10128", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;identifiant doit être unique et différent de 0.
    '''</summary>
    Friend Shared ReadOnly Property STR_10129() As String
        Get
            Return ResourceManager.GetString("STR_10129", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer au moins une concentration pour l&apos;entrée.
    '''</summary>
    Friend Shared ReadOnly Property STR_1013() As String
        Get
            Return ResourceManager.GetString("STR_1013", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant la valeur de la densité absolue des particules toxiques doit être fournie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10130() As String
        Get
            Return ResourceManager.GetString("STR_10130", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier contenant la formule de dégradation choisie doit être fourni à l&apos;aide du fichier de composé particulaire ou libre sur l&apos;onglet &apos;Définiton de polluants&apos;..
    '''</summary>
    Friend Shared ReadOnly Property STR_10131() As String
        Get
            Return ResourceManager.GetString("STR_10131", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le taux maximum de dégradation du composé libre doit être fourni à l&apos;aide du fichier de composé particulaire ou libre sur l&apos;onglet &apos;Définiton de polluants&apos;..
    '''</summary>
    Friend Shared ReadOnly Property STR_10132() As String
        Get
            Return ResourceManager.GetString("STR_10132", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le taux minimum de dégradation du composé libre doit être fourni à l&apos;aide du fichier de composé particulaire ou libre sur l&apos;onglet &apos;Définiton de polluants&apos;..
    '''</summary>
    Friend Shared ReadOnly Property STR_10133() As String
        Get
            Return ResourceManager.GetString("STR_10133", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to L&apos;emplacement du fichier contenant le taux minimum de dégradation du composé particulaire doit être fournie à l&apos;aide du fichier de composé particulaire ou libre sur l&apos;onglet &apos;Définiton de polluants&apos;..
    '''</summary>
    Friend Shared ReadOnly Property STR_10134() As String
        Get
            Return ResourceManager.GetString("STR_10134", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier contenant la méthode à choisir pour le calcul de la vidtesse de dégradation du composé libre ou particulaire sur l&apos;onglet &apos;Export Module Parameters&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_10135() As String
        Get
            Return ResourceManager.GetString("STR_10135", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La projection du système de coordonnées de référence doit être spécifié entre la ou les données hydrodynamiques et subséquemment les données hydrologiques, d&apos;érosion, de bathymétrie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10136() As String
        Get
            Return ResourceManager.GetString("STR_10136", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez composer la grille hydrodynamique incluant le code ID pour utiliser ce module de manière pertinente..
    '''</summary>
    Friend Shared ReadOnly Property STR_10137() As String
        Get
            Return ResourceManager.GetString("STR_10137", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier contenant la valeur de l&apos;égalisateur global doit être fourni..
    '''</summary>
    Friend Shared ReadOnly Property STR_10138() As String
        Get
            Return ResourceManager.GetString("STR_10138", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Il n&apos;y a aucun composé requérant la formule de dégradation à spécifier..
    '''</summary>
    Friend Shared ReadOnly Property STR_10139() As String
        Get
            Return ResourceManager.GetString("STR_10139", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1014() As String
        Get
            Return ResourceManager.GetString("STR_1014", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier contenant la valeur de la densité doit être fournie à l&apos;aide du fichier de composé particulaire ou libre sur l&apos;onglet &apos;Définiton de polluants&apos;..
    '''</summary>
    Friend Shared ReadOnly Property STR_10140() As String
        Get
            Return ResourceManager.GetString("STR_10140", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier contenant la valeur du rayon doit être fournie à l&apos;aide du fichier de composé particulaire ou libre sur l&apos;onglet &apos;Définiton de polluants&apos;..
    '''</summary>
    Friend Shared ReadOnly Property STR_10141() As String
        Get
            Return ResourceManager.GetString("STR_10141", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to SediTrans20.xlsm.
    '''</summary>
    Friend Shared ReadOnly Property STR_10142() As String
        Get
            Return ResourceManager.GetString("STR_10142", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Aucun fichier de sortie n&apos;a été défini car aucun paramètre de module n&apos;a été associé à l&apos;objet qui vous est retourné.
    '''</summary>
    Friend Shared ReadOnly Property STR_10143() As String
        Get
            Return ResourceManager.GetString("STR_10143", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le répertoire contenant les fichiers temporaires créés par le module produit.
    '''</summary>
    Friend Shared ReadOnly Property STR_10144() As String
        Get
            Return ResourceManager.GetString("STR_10144", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Recherche le module selon son nom dans le répertoire des exécutables de l&apos;environnement Visiomer..
    '''</summary>
    Friend Shared ReadOnly Property STR_10145() As String
        Get
            Return ResourceManager.GetString("STR_10145", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Recherche les modules selon le nom fournir lors de la demande de l&apos;objet..
    '''</summary>
    Friend Shared ReadOnly Property STR_10146() As String
        Get
            Return ResourceManager.GetString("STR_10146", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Recherche les modules selon le nom fournir lors de la demande de l&apos;objet..
    '''</summary>
    Friend Shared ReadOnly Property STR_10147() As String
        Get
            Return ResourceManager.GetString("STR_10147", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez choisir un répertoire contenant les fichiers nécessaires aux calculs du module d&apos;exécution..
    '''</summary>
    Friend Shared ReadOnly Property STR_10148() As String
        Get
            Return ResourceManager.GetString("STR_10148", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier demandé est absent ou n&apos;est pas nommé conventionnellement. Veuillez vous référer au guide d&apos;utilisation de module pour corriger le problème. Note supplémentaire: Le module utilisera un fichier existant lorsqu&apos;il sera manquant..
    '''</summary>
    Friend Shared ReadOnly Property STR_10149() As String
        Get
            Return ResourceManager.GetString("STR_10149", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1015() As String
        Get
            Return ResourceManager.GetString("STR_1015", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier le répertoire des fichiers d&apos;entrée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10150() As String
        Get
            Return ResourceManager.GetString("STR_10150", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier le répertoire des fichiers de composés..
    '''</summary>
    Friend Shared ReadOnly Property STR_10151() As String
        Get
            Return ResourceManager.GetString("STR_10151", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier le répertoire des fichiers de sortie..
    '''</summary>
    Friend Shared ReadOnly Property STR_10152() As String
        Get
            Return ResourceManager.GetString("STR_10152", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier le répertoire contenant les fichiers de types hydrodynamiques..
    '''</summary>
    Friend Shared ReadOnly Property STR_10153() As String
        Get
            Return ResourceManager.GetString("STR_10153", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier le répertoire contenant les fichiers de types hydrologiques..
    '''</summary>
    Friend Shared ReadOnly Property STR_10154() As String
        Get
            Return ResourceManager.GetString("STR_10154", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier le répertoire des fichiers de sediments..
    '''</summary>
    Friend Shared ReadOnly Property STR_10155() As String
        Get
            Return ResourceManager.GetString("STR_10155", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier le répertoire des fichiers Suevey..
    '''</summary>
    Friend Shared ReadOnly Property STR_10156() As String
        Get
            Return ResourceManager.GetString("STR_10156", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier la valeur maximale du tau de chasse associée au dépôt..
    '''</summary>
    Friend Shared ReadOnly Property STR_10157() As String
        Get
            Return ResourceManager.GetString("STR_10157", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier la valeur minimale du tau de chasse associée au dépôt..
    '''</summary>
    Friend Shared ReadOnly Property STR_10158() As String
        Get
            Return ResourceManager.GetString("STR_10158", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier la valeur minimale du tau de chasse associée à l&apos;érosion..
    '''</summary>
    Friend Shared ReadOnly Property STR_10159() As String
        Get
            Return ResourceManager.GetString("STR_10159", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier la valeur maximale du tau de chasse associée à l&apos;érosion..
    '''</summary>
    Friend Shared ReadOnly Property STR_1016() As String
        Get
            Return ResourceManager.GetString("STR_1016", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Librairie d&apos;échanges de données pour module impossible à charger. Veuillez communiquer avec les gestionnaires de projets..
    '''</summary>
    Friend Shared ReadOnly Property STR_10160() As String
        Get
            Return ResourceManager.GetString("STR_10160", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Librairie de gestion des variables d&apos;environnement pour module impossible à charger. Veuillez communiquer avec les gestionnaires de projets..
    '''</summary>
    Friend Shared ReadOnly Property STR_10161() As String
        Get
            Return ResourceManager.GetString("STR_10161", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Objet de gestion de projet impossible à charger en tant qu&apos;espace de mémoire. Veuillez communiquer avec les gestionnaires de projets..
    '''</summary>
    Friend Shared ReadOnly Property STR_10162() As String
        Get
            Return ResourceManager.GetString("STR_10162", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Objet de gestion de projet impossible à charger en tant qu&apos;application. Veuillez communiquer avec les gestionnaires de projets..
    '''</summary>
    Friend Shared ReadOnly Property STR_10163() As String
        Get
            Return ResourceManager.GetString("STR_10163", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to NAME.
    '''</summary>
    Friend Shared ReadOnly Property STR_10164() As String
        Get
            Return ResourceManager.GetString("STR_10164", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Compilation d&apos;objets sélectionnés pour l&apos;exécution en mode parallèle impossible. Veuillez communiquer avec les gestionnaires de projets..
    '''</summary>
    Friend Shared ReadOnly Property STR_10165() As String
        Get
            Return ResourceManager.GetString("STR_10165", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Lecture du fichier &apos;batch&apos; et encodage XML impossible. Vérifiez la syntaxe du fichier. Veuillez communiquer avec les gestionnaires de projets..
    '''</summary>
    Friend Shared ReadOnly Property STR_10166() As String
        Get
            Return ResourceManager.GetString("STR_10166", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Deserialisation du fichier XML de paramètres impossible. Vérifier la syntaxe du fichier. Veuillez communiquer avec les gestionnaires de projets..
    '''</summary>
    Friend Shared ReadOnly Property STR_10167() As String
        Get
            Return ResourceManager.GetString("STR_10167", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Lien sur l&apos;exécutable du module impossible. Veuillez vous reporter à la documentation de &apos;Visiomer.vb&apos;, procedure: RETRIEVE. Veuillez communiquer avec les gestionnaires de projets. NOTE: Les paramètres de retour de la fonction IMPORT sont aussi examinés..
    '''</summary>
    Friend Shared ReadOnly Property STR_10168() As String
        Get
            Return ResourceManager.GetString("STR_10168", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_10169() As String
        Get
            Return ResourceManager.GetString("STR_10169", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1017() As String
        Get
            Return ResourceManager.GetString("STR_1017", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Vérification des modules impossible. Veuillez communiquer avec les gestionnaires de projets..
    '''</summary>
    Friend Shared ReadOnly Property STR_10170() As String
        Get
            Return ResourceManager.GetString("STR_10170", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Lien sur l&apos;exécutable du module impossible. Le gestionnaire de projet Visiomer.vb est incapable de trouver le répertoire des exécutables Visiomer..
    '''</summary>
    Friend Shared ReadOnly Property STR_10171() As String
        Get
            Return ResourceManager.GetString("STR_10171", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Il est impossible de sélectionner le fichier définissant la salinité si aucun répertoire contenant les fichiers de types hydrodynamiques n&apos;a été spécifié..
    '''</summary>
    Friend Shared ReadOnly Property STR_10172() As String
        Get
            Return ResourceManager.GetString("STR_10172", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une classe décrivant une grille de type GRID3D.STD doit être sélectionné afin de procéder aux validations..
    '''</summary>
    Friend Shared ReadOnly Property STR_10173() As String
        Get
            Return ResourceManager.GetString("STR_10173", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une classe décrivant une grille de type GRID3D.STD doit être sélectionné afin de procéder aux validations..
    '''</summary>
    Friend Shared ReadOnly Property STR_10174() As String
        Get
            Return ResourceManager.GetString("STR_10174", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une série de vitesse verticale doit être sélectionnée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10175() As String
        Get
            Return ResourceManager.GetString("STR_10175", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La grille de référence doit être définie afin de pouvoir sélectionner les fichiers de grind à comparer..
    '''</summary>
    Friend Shared ReadOnly Property STR_10176() As String
        Get
            Return ResourceManager.GetString("STR_10176", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le nom de la grille doit être fourni afin de procéder aux validations..
    '''</summary>
    Friend Shared ReadOnly Property STR_10177() As String
        Get
            Return ResourceManager.GetString("STR_10177", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une série temporelle doit être sélectionnée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10178() As String
        Get
            Return ResourceManager.GetString("STR_10178", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le type hydrodynamique doit être fourni afin de procéder aux validations..
    '''</summary>
    Friend Shared ReadOnly Property STR_10179() As String
        Get
            Return ResourceManager.GetString("STR_10179", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Les fichiers de forcage hydrodynamique sont non multiple de 24 v2.
    '''</summary>
    Friend Shared ReadOnly Property STR_1018() As String
        Get
            Return ResourceManager.GetString("STR_1018", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une classe hérité de l&apos;objet GRD tel que décrit dans la classe GRID2D.STD doit être sélectionnée afin de procéder aux validations..
    '''</summary>
    Friend Shared ReadOnly Property STR_10180() As String
        Get
            Return ResourceManager.GetString("STR_10180", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une classe hérité de l&apos;objet GRD tel que décrit dans la classe GRID2D.STD doit être sélectionnée afin de procéder aux validations..
    '''</summary>
    Friend Shared ReadOnly Property STR_10181() As String
        Get
            Return ResourceManager.GetString("STR_10181", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une classe hérité de l&apos;objet GRD tel que décrit dans la classe GRID2D.STD doit être sélectionnée afin de procéder aux validations..
    '''</summary>
    Friend Shared ReadOnly Property STR_10182() As String
        Get
            Return ResourceManager.GetString("STR_10182", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une série de profondeur doit être sélectionnée souffle..
    '''</summary>
    Friend Shared ReadOnly Property STR_10183() As String
        Get
            Return ResourceManager.GetString("STR_10183", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une série de profondeur doit être sélectionnée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10184() As String
        Get
            Return ResourceManager.GetString("STR_10184", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une série temporelle doit être sélectionné..
    '''</summary>
    Friend Shared ReadOnly Property STR_10185() As String
        Get
            Return ResourceManager.GetString("STR_10185", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une série spatiales de valeurs maximales doit être sélectionnée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10186() As String
        Get
            Return ResourceManager.GetString("STR_10186", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une série spatiales de valeurs minimales doit être sélectionnée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10187() As String
        Get
            Return ResourceManager.GetString("STR_10187", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Une série spatiale doit être sélectionnée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10188() As String
        Get
            Return ResourceManager.GetString("STR_10188", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un fichier contenant une série spatiales doit être sélectionnée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10189() As String
        Get
            Return ResourceManager.GetString("STR_10189", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1019() As String
        Get
            Return ResourceManager.GetString("STR_1019", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La fichier définissant les droplets doit être spécifier afin de procéder aux validations..
    '''</summary>
    Friend Shared ReadOnly Property STR_10190() As String
        Get
            Return ResourceManager.GetString("STR_10190", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Un seul &apos;droplet&apos; peut-être spécifié..
    '''</summary>
    Friend Shared ReadOnly Property STR_10191() As String
        Get
            Return ResourceManager.GetString("STR_10191", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La superposition sélectionnée doit être répétée une fois pour le fichier hydrologique et suevey..
    '''</summary>
    Friend Shared ReadOnly Property STR_10192() As String
        Get
            Return ResourceManager.GetString("STR_10192", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le fichier d&apos;exécution du module n&apos;a pu être retrouvé. Il est requis pour produire le lien au sein du processus d&apos;exécution..
    '''</summary>
    Friend Shared ReadOnly Property STR_10193() As String
        Get
            Return ResourceManager.GetString("STR_10193", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier un répertoire d&apos;entrée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10194() As String
        Get
            Return ResourceManager.GetString("STR_10194", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Il est impossible de sélectionner un fichier contenant une série verticale de vitesse verticale si la dimension spécifier est 2D..
    '''</summary>
    Friend Shared ReadOnly Property STR_10195() As String
        Get
            Return ResourceManager.GetString("STR_10195", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier une série verticale..
    '''</summary>
    Friend Shared ReadOnly Property STR_10196() As String
        Get
            Return ResourceManager.GetString("STR_10196", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La superposition sélectionnée doit être répétée une fois pour chacun des composants de vélocité..
    '''</summary>
    Friend Shared ReadOnly Property STR_10197() As String
        Get
            Return ResourceManager.GetString("STR_10197", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Sélectionner au moins une série temporelle pour le débit hydrodynamique..
    '''</summary>
    Friend Shared ReadOnly Property STR_10198() As String
        Get
            Return ResourceManager.GetString("STR_10198", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Sélectionnez au moins une série spatiale pour la description des valeurs maximales..
    '''</summary>
    Friend Shared ReadOnly Property STR_10199() As String
        Get
            Return ResourceManager.GetString("STR_10199", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Aucun.
    '''</summary>
    Friend Shared ReadOnly Property STR_102() As String
        Get
            Return ResourceManager.GetString("STR_102", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1020() As String
        Get
            Return ResourceManager.GetString("STR_1020", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Sélectionnez au moins une série spatiale pour la description des valeurs minimales..
    '''</summary>
    Friend Shared ReadOnly Property STR_10200() As String
        Get
            Return ResourceManager.GetString("STR_10200", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un fichier d&apos;entrée..
    '''</summary>
    Friend Shared ReadOnly Property STR_10201() As String
        Get
            Return ResourceManager.GetString("STR_10201", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Sélectionnez au moins une série spatiale pour la description...
    '''</summary>
    Friend Shared ReadOnly Property STR_10202() As String
        Get
            Return ResourceManager.GetString("STR_10202", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez modifier le nom du répertoire d&apos;entrée existant afin de pouvoir rechercher les fichiers répondants aux nouveaux critères..
    '''</summary>
    Friend Shared ReadOnly Property STR_10203() As String
        Get
            Return ResourceManager.GetString("STR_10203", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Veuillez modifier le nom du répertoire d&apos;entrée existant afin de pouvoir rechercher les fichiers répondants aux nouveaux critères..
    '''</summary>
    Friend Shared ReadOnly Property STR_10204() As String
        Get
            Return ResourceManager.GetString("STR_10204", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_1021() As String
        Get
            Return ResourceManager.GetString("STR_1021", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Selected Browse Folder.
    '''</summary>
    Friend Shared ReadOnly Property STR_1022() As String
        Get
            Return ResourceManager.GetString("STR_1022", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Select the type of surface files.
    '''</summary>
    Friend Shared ReadOnly Property STR_1023() As String
        Get
            Return ResourceManager.GetString("STR_1023", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Summary.
    '''</summary>
    Friend Shared ReadOnly Property STR_1024() As String
        Get
            Return ResourceManager.GetString("STR_1024", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Show file explorer.
    '''</summary>
    Friend Shared ReadOnly Property STR_1025() As String
        Get
            Return ResourceManager.GetString("STR_1025", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Notification.
    '''</summary>
    Friend Shared ReadOnly Property STR_1026() As String
        Get
            Return ResourceManager.GetString("STR_1026", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Export.
    '''</summary>
    Friend Shared ReadOnly Property STR_1027() As String
        Get
            Return ResourceManager.GetString("STR_1027", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Import.
    '''</summary>
    Friend Shared ReadOnly Property STR_1028() As String
        Get
            Return ResourceManager.GetString("STR_1028", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 1-Main.
    '''</summary>
    Friend Shared ReadOnly Property STR_1029() As String
        Get
            Return ResourceManager.GetString("STR_1029", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_103() As String
        Get
            Return ResourceManager.GetString("STR_103", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 2-Hydraulic Input.
    '''</summary>
    Friend Shared ReadOnly Property STR_1030() As String
        Get
            Return ResourceManager.GetString("STR_1030", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 3-Solute Input.
    '''</summary>
    Friend Shared ReadOnly Property STR_1031() As String
        Get
            Return ResourceManager.GetString("STR_1031", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 4-Particle Input.
    '''</summary>
    Friend Shared ReadOnly Property STR_1032() As String
        Get
            Return ResourceManager.GetString("STR_1032", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 5-Particle Module Parameters.
    '''</summary>
    Friend Shared ReadOnly Property STR_1033() As String
        Get
            Return ResourceManager.GetString("STR_1033", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 6-Global Output.
    '''</summary>
    Friend Shared ReadOnly Property STR_1034() As String
        Get
            Return ResourceManager.GetString("STR_1034", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 7-Module Execution.
    '''</summary>
    Friend Shared ReadOnly Property STR_1035() As String
        Get
            Return ResourceManager.GetString("STR_1035", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to 8-Output Files Representation.
    '''</summary>
    Friend Shared ReadOnly Property STR_1036() As String
        Get
            Return ResourceManager.GetString("STR_1036", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Set one or more cell values. You can modify one or more cells in a single slide. Excluding grayed out cells, click into one cell, press Ctrl+A to select all the cells and set each cell value..
    '''</summary>
    Friend Shared ReadOnly Property STR_1037() As String
        Get
            Return ResourceManager.GetString("STR_1037", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Interpolate cell values between cells. You can create a linear interpolation between a minimal number of two cells. Please select cells with values to interpolate from. For linear interpolation, you must select the starting cell and ending cell with the starting value at the lowest row or columnn index. The linear interpolation will be applied to all selected cells. As such, don&apos;t select cells in the header or statistic columns, represented with a gray background ..
    '''</summary>
    Friend Shared ReadOnly Property STR_1038() As String
        Get
            Return ResourceManager.GetString("STR_1038", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Administration Guide.
    '''</summary>
    Friend Shared ReadOnly Property STR_1039() As String
        Get
            Return ResourceManager.GetString("STR_1039", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Absent.
    '''</summary>
    Friend Shared ReadOnly Property STR_104() As String
        Get
            Return ResourceManager.GetString("STR_104", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to User Guide.
    '''</summary>
    Friend Shared ReadOnly Property STR_1040() As String
        Get
            Return ResourceManager.GetString("STR_1040", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Interpolation methods are available for time interpolation ..
    '''</summary>
    Friend Shared ReadOnly Property STR_1041() As String
        Get
            Return ResourceManager.GetString("STR_1041", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Could not find file..
    '''</summary>
    Friend Shared ReadOnly Property STR_1042() As String
        Get
            Return ResourceManager.GetString("STR_1042", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The module requested one or more hydrodynamic files. Please compile them first. In the GUI, the sediTrans20.xlsm worksheet, go to module execution / Hydrodynamic Parameters .
    '''</summary>
    Friend Shared ReadOnly Property STR_1043() As String
        Get
            Return ResourceManager.GetString("STR_1043", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to The module requested one or more hydrodynamic files. Please compile them first. Click on the combo box located at the upper left corner of the cell grid. Select &quot;2D-module&quot; if hydrodynamic variables are defined as a function of time and space...
    '''</summary>
    Friend Shared ReadOnly Property STR_1044() As String
        Get
            Return ResourceManager.GetString("STR_1044", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Cell grid has been already compiled. Do you want to recompile? .
    '''</summary>
    Friend Shared ReadOnly Property STR_1045() As String
        Get
            Return ResourceManager.GetString("STR_1045", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Endcompile option will generate the input files required for the water quality module..
    '''</summary>
    Friend Shared ReadOnly Property STR_1046() As String
        Get
            Return ResourceManager.GetString("STR_1046", resourceCulture)
        End Get
    End Property
End Class
