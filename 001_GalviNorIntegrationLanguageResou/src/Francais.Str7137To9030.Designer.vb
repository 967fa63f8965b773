Option Strict On
Option Explicit On


Partial Friend Class Francais

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une région géographique..
    '''</summary>
    Friend Shared ReadOnly Property STR_7137() As String
        Get
            Return ResourceManager.GetString("STR_7137", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un sous-secteur doit être sélectionné..
    '''</summary>
    Friend Shared ReadOnly Property STR_7138() As String
        Get
            Return ResourceManager.GetString("STR_7138", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier un benchmark..
    '''</summary>
    Friend Shared ReadOnly Property STR_7139() As String
        Get
            Return ResourceManager.GetString("STR_7139", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier un secteur..
    '''</summary>
    Friend Shared ReadOnly Property STR_7140() As String
        Get
            Return ResourceManager.GetString("STR_7140", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to un sous-secteur doit être sélectionné..
    '''</summary>
    Friend Shared ReadOnly Property STR_7141() As String
        Get
            Return ResourceManager.GetString("STR_7141", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to AUCUN CHOIX POSSIBLE. Le sous-secteur sélectionné n&apos;est pas documenté dans le benchmark..
    '''</summary>
    Friend Shared ReadOnly Property STR_7142() As String
        Get
            Return ResourceManager.GetString("STR_7142", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez spécifier un secteur.
    '''</summary>
    Friend Shared ReadOnly Property STR_7143() As String
        Get
            Return ResourceManager.GetString("STR_7143", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un secteur doit être sélectionné..
    '''</summary>
    Friend Shared ReadOnly Property STR_7144() As String
        Get
            Return ResourceManager.GetString("STR_7144", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Une région géographique doit être sélectionnée.
    '''</summary>
    Friend Shared ReadOnly Property STR_7145() As String
        Get
            Return ResourceManager.GetString("STR_7145", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Erreur.
    '''</summary>
    Friend Shared ReadOnly Property STR_7146() As String
        Get
            Return ResourceManager.GetString("STR_7146", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Vous ne pouvez pas restaurer une copie correspondante.
    '''</summary>
    Friend Shared ReadOnly Property STR_7147() As String
        Get
            Return ResourceManager.GetString("STR_7147", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le fichier spécifié n&apos;a pas été trouvé.
    '''</summary>
    Friend Shared ReadOnly Property STR_7148() As String
        Get
            Return ResourceManager.GetString("STR_7148", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Restaurer....
    '''</summary>
    Friend Shared ReadOnly Property STR_7149() As String
        Get
            Return ResourceManager.GetString("STR_7149", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner le pays d&apos;origine du fichier EMS..
    '''</summary>
    Friend Shared ReadOnly Property STR_7150() As String
        Get
            Return ResourceManager.GetString("STR_7150", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner l&apos;année de l&apos;enquête..
    '''</summary>
    Friend Shared ReadOnly Property STR_7151() As String
        Get
            Return ResourceManager.GetString("STR_7151", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un fichier avant de commencer l&apos;audit.
    '''</summary>
    Friend Shared ReadOnly Property STR_7152() As String
        Get
            Return ResourceManager.GetString("STR_7152", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Sauvegarder sous....
    '''</summary>
    Friend Shared ReadOnly Property STR_7153() As String
        Get
            Return ResourceManager.GetString("STR_7153", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Unités physiques.
    '''</summary>
    Friend Shared ReadOnly Property STR_7154() As String
        Get
            Return ResourceManager.GetString("STR_7154", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Sélectionner un fichier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7155() As String
        Get
            Return ResourceManager.GetString("STR_7155", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Demarrer.
    '''</summary>
    Friend Shared ReadOnly Property STR_7156() As String
        Get
            Return ResourceManager.GetString("STR_7156", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Démarrer l&apos;audit.
    '''</summary>
    Friend Shared ReadOnly Property STR_7157() As String
        Get
            Return ResourceManager.GetString("STR_7157", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to EMS.
    '''</summary>
    Friend Shared ReadOnly Property STR_7158() As String
        Get
            Return ResourceManager.GetString("STR_7158", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Simulation.
    '''</summary>
    Friend Shared ReadOnly Property STR_7159() As String
        Get
            Return ResourceManager.GetString("STR_7159", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une année..
    '''</summary>
    Friend Shared ReadOnly Property STR_7160() As String
        Get
            Return ResourceManager.GetString("STR_7160", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un pays..
    '''</summary>
    Friend Shared ReadOnly Property STR_7161() As String
        Get
            Return ResourceManager.GetString("STR_7161", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Une erreur s&apos;est produite lors de la manipulation du certificat..
    '''</summary>
    Friend Shared ReadOnly Property STR_7162() As String
        Get
            Return ResourceManager.GetString("STR_7162", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Procéder à la récupération des résultats de l&apos;audit pour présentation..
    '''</summary>
    Friend Shared ReadOnly Property STR_7163() As String
        Get
            Return ResourceManager.GetString("STR_7163", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Procéder à la récupération des réponses de l&apos;audit..
    '''</summary>
    Friend Shared ReadOnly Property STR_7164() As String
        Get
            Return ResourceManager.GetString("STR_7164", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Placer directement les formulaires EMS dans le fichier EMS à livrer..
    '''</summary>
    Friend Shared ReadOnly Property STR_7165() As String
        Get
            Return ResourceManager.GetString("STR_7165", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Procéder au calcul de la consommation énergétique totale..
    '''</summary>
    Friend Shared ReadOnly Property STR_7166() As String
        Get
            Return ResourceManager.GetString("STR_7166", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Procéder au calcul de la consommation énergétique par catégorie..
    '''</summary>
    Friend Shared ReadOnly Property STR_7167() As String
        Get
            Return ResourceManager.GetString("STR_7167", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Procéder à la récupération des résultats sommaires.
    '''</summary>
    Friend Shared ReadOnly Property STR_7168() As String
        Get
            Return ResourceManager.GetString("STR_7168", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Placer directement les informations du sommaire dans le fichier EMS à livrer..
    '''</summary>
    Friend Shared ReadOnly Property STR_7169() As String
        Get
            Return ResourceManager.GetString("STR_7169", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Placer directement les données de consommation d&apos;énergie par processus dans le fichier EMS à livrer..
    '''</summary>
    Friend Shared ReadOnly Property STR_7170() As String
        Get
            Return ResourceManager.GetString("STR_7170", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Placer directement les facteurs d&apos;émission dans le fichier EMS à livrer..
    '''</summary>
    Friend Shared ReadOnly Property STR_7171() As String
        Get
            Return ResourceManager.GetString("STR_7171", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Placer directement les facteurs d&apos;émission des sources :.
    '''</summary>
    Friend Shared ReadOnly Property STR_7172() As String
        Get
            Return ResourceManager.GetString("STR_7172", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Placer directement le benchmark dans le fichier EMS à livrer..
    '''</summary>
    Friend Shared ReadOnly Property STR_7173() As String
        Get
            Return ResourceManager.GetString("STR_7173", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Placer directement les articles dans le fichier EMS à livrer..
    '''</summary>
    Friend Shared ReadOnly Property STR_7174() As String
        Get
            Return ResourceManager.GetString("STR_7174", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Calculer le benchmark..
    '''</summary>
    Friend Shared ReadOnly Property STR_7175() As String
        Get
            Return ResourceManager.GetString("STR_7175", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Position géographique.
    '''</summary>
    Friend Shared ReadOnly Property STR_7176() As String
        Get
            Return ResourceManager.GetString("STR_7176", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Information générale.
    '''</summary>
    Friend Shared ReadOnly Property STR_7177() As String
        Get
            Return ResourceManager.GetString("STR_7177", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Diagnostique.
    '''</summary>
    Friend Shared ReadOnly Property STR_7178() As String
        Get
            Return ResourceManager.GetString("STR_7178", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Rapports.
    '''</summary>
    Friend Shared ReadOnly Property STR_7179() As String
        Get
            Return ResourceManager.GetString("STR_7179", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Paramètres de l&apos;audit.
    '''</summary>
    Friend Shared ReadOnly Property STR_7180() As String
        Get
            Return ResourceManager.GetString("STR_7180", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Méthodes de Simulations.
    '''</summary>
    Friend Shared ReadOnly Property STR_7181() As String
        Get
            Return ResourceManager.GetString("STR_7181", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Consommation énergétique.
    '''</summary>
    Friend Shared ReadOnly Property STR_7182() As String
        Get
            Return ResourceManager.GetString("STR_7182", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Procédés de l&apos;industrie.
    '''</summary>
    Friend Shared ReadOnly Property STR_7183() As String
        Get
            Return ResourceManager.GetString("STR_7183", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Mesure et suivi.
    '''</summary>
    Friend Shared ReadOnly Property STR_7184() As String
        Get
            Return ResourceManager.GetString("STR_7184", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Indicateurs énergétiques.
    '''</summary>
    Friend Shared ReadOnly Property STR_7185() As String
        Get
            Return ResourceManager.GetString("STR_7185", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une région géographique.
    '''</summary>
    Friend Shared ReadOnly Property STR_7186() As String
        Get
            Return ResourceManager.GetString("STR_7186", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une catégorie.
    '''</summary>
    Friend Shared ReadOnly Property STR_7187() As String
        Get
            Return ResourceManager.GetString("STR_7187", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un secteur.
    '''</summary>
    Friend Shared ReadOnly Property STR_7188() As String
        Get
            Return ResourceManager.GetString("STR_7188", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un sous-secteur.
    '''</summary>
    Friend Shared ReadOnly Property STR_7189() As String
        Get
            Return ResourceManager.GetString("STR_7189", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une période.
    '''</summary>
    Friend Shared ReadOnly Property STR_7190() As String
        Get
            Return ResourceManager.GetString("STR_7190", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un produit.
    '''</summary>
    Friend Shared ReadOnly Property STR_7191() As String
        Get
            Return ResourceManager.GetString("STR_7191", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une méthode de simulation.
    '''</summary>
    Friend Shared ReadOnly Property STR_7192() As String
        Get
            Return ResourceManager.GetString("STR_7192", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un article.
    '''</summary>
    Friend Shared ReadOnly Property STR_7193() As String
        Get
            Return ResourceManager.GetString("STR_7193", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un processus.
    '''</summary>
    Friend Shared ReadOnly Property STR_7194() As String
        Get
            Return ResourceManager.GetString("STR_7194", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Altitude.
    '''</summary>
    Friend Shared ReadOnly Property STR_7195() As String
        Get
            Return ResourceManager.GetString("STR_7195", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to mètres.
    '''</summary>
    Friend Shared ReadOnly Property STR_7196() As String
        Get
            Return ResourceManager.GetString("STR_7196", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une région géographique.
    '''</summary>
    Friend Shared ReadOnly Property STR_7197() As String
        Get
            Return ResourceManager.GetString("STR_7197", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer un nom de secteur.
    '''</summary>
    Friend Shared ReadOnly Property STR_7200() As String
        Get
            Return ResourceManager.GetString("STR_7200", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un secteur à supprimer.
    '''</summary>
    Friend Shared ReadOnly Property STR_7201() As String
        Get
            Return ResourceManager.GetString("STR_7201", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un sous-secteur doit être supprimé.
    '''</summary>
    Friend Shared ReadOnly Property STR_7202() As String
        Get
            Return ResourceManager.GetString("STR_7202", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une région géographique à modifier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7203() As String
        Get
            Return ResourceManager.GetString("STR_7203", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un secteur à modifier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7204() As String
        Get
            Return ResourceManager.GetString("STR_7204", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un sous-secteur à modifier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7205() As String
        Get
            Return ResourceManager.GetString("STR_7205", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer un nom de processus.
    '''</summary>
    Friend Shared ReadOnly Property STR_7206() As String
        Get
            Return ResourceManager.GetString("STR_7206", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une date de début.
    '''</summary>
    Friend Shared ReadOnly Property STR_7207() As String
        Get
            Return ResourceManager.GetString("STR_7207", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une date de fin.
    '''</summary>
    Friend Shared ReadOnly Property STR_7208() As String
        Get
            Return ResourceManager.GetString("STR_7208", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une méthode de simulation.
    '''</summary>
    Friend Shared ReadOnly Property STR_7209() As String
        Get
            Return ResourceManager.GetString("STR_7209", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer un article.
    '''</summary>
    Friend Shared ReadOnly Property STR_7210() As String
        Get
            Return ResourceManager.GetString("STR_7210", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un processus à supprimer.
    '''</summary>
    Friend Shared ReadOnly Property STR_7211() As String
        Get
            Return ResourceManager.GetString("STR_7211", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un processus à modifier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7212() As String
        Get
            Return ResourceManager.GetString("STR_7212", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une méthode de simulation à modifier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7213() As String
        Get
            Return ResourceManager.GetString("STR_7213", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un article à modifier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7214() As String
        Get
            Return ResourceManager.GetString("STR_7214", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une méthode de simulation à supprimer.
    '''</summary>
    Friend Shared ReadOnly Property STR_7215() As String
        Get
            Return ResourceManager.GetString("STR_7215", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un article à supprimer.
    '''</summary>
    Friend Shared ReadOnly Property STR_7216() As String
        Get
            Return ResourceManager.GetString("STR_7216", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer un type de produit.
    '''</summary>
    Friend Shared ReadOnly Property STR_7217() As String
        Get
            Return ResourceManager.GetString("STR_7217", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la description du secteur.
    '''</summary>
    Friend Shared ReadOnly Property STR_7218() As String
        Get
            Return ResourceManager.GetString("STR_7218", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un produit à modifier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7219() As String
        Get
            Return ResourceManager.GetString("STR_7219", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un Sous-secteur doit être modifié.
    '''</summary>
    Friend Shared ReadOnly Property STR_7220() As String
        Get
            Return ResourceManager.GetString("STR_7220", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un Produit à supprimer.
    '''</summary>
    Friend Shared ReadOnly Property STR_7221() As String
        Get
            Return ResourceManager.GetString("STR_7221", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un Sous-secteur à supprimer.
    '''</summary>
    Friend Shared ReadOnly Property STR_7222() As String
        Get
            Return ResourceManager.GetString("STR_7222", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer une méthode de simulation à modifier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7223() As String
        Get
            Return ResourceManager.GetString("STR_7223", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un Sous-Produit doit être modifié.
    '''</summary>
    Friend Shared ReadOnly Property STR_7224() As String
        Get
            Return ResourceManager.GetString("STR_7224", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un Sous-Produit doit être supprimé.
    '''</summary>
    Friend Shared ReadOnly Property STR_7225() As String
        Get
            Return ResourceManager.GetString("STR_7225", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une Méthode de simulation à supprimer.
    '''</summary>
    Friend Shared ReadOnly Property STR_7226() As String
        Get
            Return ResourceManager.GetString("STR_7226", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un Article doit être modifié.
    '''</summary>
    Friend Shared ReadOnly Property STR_7227() As String
        Get
            Return ResourceManager.GetString("STR_7227", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un Article doit être supprimé.
    '''</summary>
    Friend Shared ReadOnly Property STR_7228() As String
        Get
            Return ResourceManager.GetString("STR_7228", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un sous-produit doit être supprimé.
    '''</summary>
    Friend Shared ReadOnly Property STR_7229() As String
        Get
            Return ResourceManager.GetString("STR_7229", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Une Méthode de simulation doit être modifiée.
    '''</summary>
    Friend Shared ReadOnly Property STR_7230() As String
        Get
            Return ResourceManager.GetString("STR_7230", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Une Méthode de simulation doit être supprimée.
    '''</summary>
    Friend Shared ReadOnly Property STR_7231() As String
        Get
            Return ResourceManager.GetString("STR_7231", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Une Consommation totale doit être supprimée.
    '''</summary>
    Friend Shared ReadOnly Property STR_7232() As String
        Get
            Return ResourceManager.GetString("STR_7232", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le sous-produit de la Consommation totale doit être supprimé.
    '''</summary>
    Friend Shared ReadOnly Property STR_7233() As String
        Get
            Return ResourceManager.GetString("STR_7233", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez entrer la description de la région.
    '''</summary>
    Friend Shared ReadOnly Property STR_7234() As String
        Get
            Return ResourceManager.GetString("STR_7234", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez remplir les informations de base..
    '''</summary>
    Friend Shared ReadOnly Property STR_7235() As String
        Get
            Return ResourceManager.GetString("STR_7235", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un secteur sur la liste..
    '''</summary>
    Friend Shared ReadOnly Property STR_7236() As String
        Get
            Return ResourceManager.GetString("STR_7236", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un sous-secteur sur la liste..
    '''</summary>
    Friend Shared ReadOnly Property STR_7237() As String
        Get
            Return ResourceManager.GetString("STR_7237", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un produit sur la liste..
    '''</summary>
    Friend Shared ReadOnly Property STR_7238() As String
        Get
            Return ResourceManager.GetString("STR_7238", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une méthode de simulation sur la liste..
    '''</summary>
    Friend Shared ReadOnly Property STR_7239() As String
        Get
            Return ResourceManager.GetString("STR_7239", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner un processus sur la liste..
    '''</summary>
    Friend Shared ReadOnly Property STR_7240() As String
        Get
            Return ResourceManager.GetString("STR_7240", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Importation des formulaires EMS..
    '''</summary>
    Friend Shared ReadOnly Property STR_7241() As String
        Get
            Return ResourceManager.GetString("STR_7241", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Introduire un nom de fichier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7242() As String
        Get
            Return ResourceManager.GetString("STR_7242", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Introduire un sous-dossier de sauvegarde..
    '''</summary>
    Friend Shared ReadOnly Property STR_7243() As String
        Get
            Return ResourceManager.GetString("STR_7243", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Votre ordinateur a effectué une récupération du fichier car il s&apos;est arrété soudainement au cours de la dernière utilisation..
    '''</summary>
    Friend Shared ReadOnly Property STR_7244() As String
        Get
            Return ResourceManager.GetString("STR_7244", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez identifier un intervalle.
    '''</summary>
    Friend Shared ReadOnly Property STR_7245() As String
        Get
            Return ResourceManager.GetString("STR_7245", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Introduire un produit.
    '''</summary>
    Friend Shared ReadOnly Property STR_7246() As String
        Get
            Return ResourceManager.GetString("STR_7246", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Aide.
    '''</summary>
    Friend Shared ReadOnly Property STR_7300() As String
        Get
            Return ResourceManager.GetString("STR_7300", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Langue.
    '''</summary>
    Friend Shared ReadOnly Property STR_7301() As String
        Get
            Return ResourceManager.GetString("STR_7301", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Grand.
    '''</summary>
    Friend Shared ReadOnly Property STR_7400() As String
        Get
            Return ResourceManager.GetString("STR_7400", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Moyen.
    '''</summary>
    Friend Shared ReadOnly Property STR_7401() As String
        Get
            Return ResourceManager.GetString("STR_7401", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Petit.
    '''</summary>
    Friend Shared ReadOnly Property STR_7402() As String
        Get
            Return ResourceManager.GetString("STR_7402", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Moteurs compresseurs.
    '''</summary>
    Friend Shared ReadOnly Property STR_7403() As String
        Get
            Return ResourceManager.GetString("STR_7403", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Systèmes de refroidissement.
    '''</summary>
    Friend Shared ReadOnly Property STR_7404() As String
        Get
            Return ResourceManager.GetString("STR_7404", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Systèmes de pompage.
    '''</summary>
    Friend Shared ReadOnly Property STR_7405() As String
        Get
            Return ResourceManager.GetString("STR_7405", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Systèmes de vapeurs.
    '''</summary>
    Friend Shared ReadOnly Property STR_7406() As String
        Get
            Return ResourceManager.GetString("STR_7406", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Appareils de manutention.
    '''</summary>
    Friend Shared ReadOnly Property STR_7407() As String
        Get
            Return ResourceManager.GetString("STR_7407", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Centres de données.
    '''</summary>
    Friend Shared ReadOnly Property STR_7408() As String
        Get
            Return ResourceManager.GetString("STR_7408", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Procédés électrotechnologiques.
    '''</summary>
    Friend Shared ReadOnly Property STR_7409() As String
        Get
            Return ResourceManager.GetString("STR_7409", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Saisissez le nom du fichier..
    '''</summary>
    Friend Shared ReadOnly Property STR_7410() As String
        Get
            Return ResourceManager.GetString("STR_7410", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Saisissez le sous-dossier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7411() As String
        Get
            Return ResourceManager.GetString("STR_7411", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Formulaires manquants.
    '''</summary>
    Friend Shared ReadOnly Property STR_750() As String
        Get
            Return ResourceManager.GetString("STR_750", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Il manque un ou plusieurs fichiers.
    '''</summary>
    Friend Shared ReadOnly Property STR_7500() As String
        Get
            Return ResourceManager.GetString("STR_7500", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cette année n&apos;est pas disponible.
    '''</summary>
    Friend Shared ReadOnly Property STR_7501() As String
        Get
            Return ResourceManager.GetString("STR_7501", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Ce pays n&apos;est pas disponible.
    '''</summary>
    Friend Shared ReadOnly Property STR_7502() As String
        Get
            Return ResourceManager.GetString("STR_7502", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un ou plusieurs fichier(s) ne sont pas signé(s). Signez-les avant de continuer sinon le programme ne peut pas démarrer.
    '''</summary>
    Friend Shared ReadOnly Property STR_7503() As String
        Get
            Return ResourceManager.GetString("STR_7503", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le programme nécessite l&apos;accès aux fichiers source spécifiés. Le programme ne peut pas démarrer. Changez les droits d&apos;accès aux fichiers source..
    '''</summary>
    Friend Shared ReadOnly Property STR_7504() As String
        Get
            Return ResourceManager.GetString("STR_7504", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Certains fichiers sont manquants. Vérifiez que vous avez bien copié TOUS LES FICHIERS dans le dossier du programme ainsi que les sous-dossiers. Téléchargez le paquet complet du logiciel car, dans notre base de données, cette copie est incomplète..
    '''</summary>
    Friend Shared ReadOnly Property STR_7505() As String
        Get
            Return ResourceManager.GetString("STR_7505", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Formulaires non sauvegardés.
    '''</summary>
    Friend Shared ReadOnly Property STR_751() As String
        Get
            Return ResourceManager.GetString("STR_751", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Paramètres..
    '''</summary>
    Friend Shared ReadOnly Property STR_752() As String
        Get
            Return ResourceManager.GetString("STR_752", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Méthodes de simulations..
    '''</summary>
    Friend Shared ReadOnly Property STR_753() As String
        Get
            Return ResourceManager.GetString("STR_753", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Consommation totale..
    '''</summary>
    Friend Shared ReadOnly Property STR_754() As String
        Get
            Return ResourceManager.GetString("STR_754", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Consommation par processus..
    '''</summary>
    Friend Shared ReadOnly Property STR_755() As String
        Get
            Return ResourceManager.GetString("STR_755", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Consommation par source d&apos;énergie&apos;..
    '''</summary>
    Friend Shared ReadOnly Property STR_756() As String
        Get
            Return ResourceManager.GetString("STR_756", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Facteur d&apos;émissions..
    '''</summary>
    Friend Shared ReadOnly Property STR_757() As String
        Get
            Return ResourceManager.GetString("STR_757", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Benchmark..
    '''</summary>
    Friend Shared ReadOnly Property STR_758() As String
        Get
            Return ResourceManager.GetString("STR_758", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to En continuant, vous allez créer un nouveau fichier en écrasant les sauvegardes précédentes.&lt;br&gt;Êtes-vous sûr de vouloir continuer?.
    '''</summary>
    Friend Shared ReadOnly Property STR_7600() As String
        Get
            Return ResourceManager.GetString("STR_7600", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le fichier spécifié a été corrompu. En continuant, vous allez écraser le fichier précèdent.&lt;br&gt;Êtes-vous sûr de vouloir continuer?.
    '''</summary>
    Friend Shared ReadOnly Property STR_7601() As String
        Get
            Return ResourceManager.GetString("STR_7601", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cette méthode de simulation est déjà utilisée par un autre article de la sous-catégorie de consommation énergétique..
    '''</summary>
    Friend Shared ReadOnly Property STR_7602() As String
        Get
            Return ResourceManager.GetString("STR_7602", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Impossible de supprimer le secteur sélectionné.
    '''</summary>
    Friend Shared ReadOnly Property STR_7603() As String
        Get
            Return ResourceManager.GetString("STR_7603", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Impossible de supprimer le sous-secteur sélectionné car des dépendances avec la Méthode de simulation existent.
    '''</summary>
    Friend Shared ReadOnly Property STR_7604() As String
        Get
            Return ResourceManager.GetString("STR_7604", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to  Cette méthode de simulation est déjà utilisée par une sous-catégorie de consommation énergétique..
    '''</summary>
    Friend Shared ReadOnly Property STR_7605() As String
        Get
            Return ResourceManager.GetString("STR_7605", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to  Impossible de supprimer l&apos;article car des dépendances avec les processus EMS existent..
    '''</summary>
    Friend Shared ReadOnly Property STR_7606() As String
        Get
            Return ResourceManager.GetString("STR_7606", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to  Impossible de supprimer le processus car la consommation énergétique est manquante..
    '''</summary>
    Friend Shared ReadOnly Property STR_7607() As String
        Get
            Return ResourceManager.GetString("STR_7607", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le fichier sélectionné n&apos;est pas une fichier valide ou il est corrompu. Aucune donnée trouvée dans le fichier..
    '''</summary>
    Friend Shared ReadOnly Property STR_7608() As String
        Get
            Return ResourceManager.GetString("STR_7608", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Sélectionner une journée..
    '''</summary>
    Friend Shared ReadOnly Property STR_7700() As String
        Get
            Return ResourceManager.GetString("STR_7700", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un intervale dans le temps doit être d&apos;une durée  minimale d&apos;une journée..
    '''</summary>
    Friend Shared ReadOnly Property STR_7701() As String
        Get
            Return ResourceManager.GetString("STR_7701", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le système doit être bien caractérisé.&lt;br&gt;Veuillez entrer les données de consommation associées à ces composants dans la banque de données..
    '''</summary>
    Friend Shared ReadOnly Property STR_7702() As String
        Get
            Return ResourceManager.GetString("STR_7702", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Récupérer/Sauvegarder.
    '''</summary>
    Friend Shared ReadOnly Property STR_7703() As String
        Get
            Return ResourceManager.GetString("STR_7703", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Recuperer/Sauvegarder..
    '''</summary>
    Friend Shared ReadOnly Property STR_7704() As String
        Get
            Return ResourceManager.GetString("STR_7704", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez fermer EXCEL pour accéder à l&apos;aide FLASH.
    '''</summary>
    Friend Shared ReadOnly Property STR_7705() As String
        Get
            Return ResourceManager.GetString("STR_7705", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Ce sous-produit est déjà utilisé par un autre article.
    '''</summary>
    Friend Shared ReadOnly Property STR_7706() As String
        Get
            Return ResourceManager.GetString("STR_7706", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cet article est déjà utilisé pour l&apos;évaluation en cours.&lt;br&gt;Impossible de supprimer l&apos;article.
    '''</summary>
    Friend Shared ReadOnly Property STR_7707() As String
        Get
            Return ResourceManager.GetString("STR_7707", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez sélectionner une cible de l&apos;article..
    '''</summary>
    Friend Shared ReadOnly Property STR_7708() As String
        Get
            Return ResourceManager.GetString("STR_7708", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Veuillez saisir un nom de mesure..
    '''</summary>
    Friend Shared ReadOnly Property STR_7709() As String
        Get
            Return ResourceManager.GetString("STR_7709", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Gérer vos propres paramètres..
    '''</summary>
    Friend Shared ReadOnly Property STR_7800() As String
        Get
            Return ResourceManager.GetString("STR_7800", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Nom de la zone de texte personnalisé..
    '''</summary>
    Friend Shared ReadOnly Property STR_7801() As String
        Get
            Return ResourceManager.GetString("STR_7801", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Tous les paramètres de la zone de texte personnalisée seront supprimés. Voulez-vous continuer ?.
    '''</summary>
    Friend Shared ReadOnly Property STR_7802() As String
        Get
            Return ResourceManager.GetString("STR_7802", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Personnaliser.
    '''</summary>
    Friend Shared ReadOnly Property STR_7803() As String
        Get
            Return ResourceManager.GetString("STR_7803", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Modifier.
    '''</summary>
    Friend Shared ReadOnly Property STR_7804() As String
        Get
            Return ResourceManager.GetString("STR_7804", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Créer un hyperlien.
    '''</summary>
    Friend Shared ReadOnly Property STR_7805() As String
        Get
            Return ResourceManager.GetString("STR_7805", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Créer une zone de texte..
    '''</summary>
    Friend Shared ReadOnly Property STR_7806() As String
        Get
            Return ResourceManager.GetString("STR_7806", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Créer un nom de zone de texte en spécifiant le titre d&apos;une zone de texte..
    '''</summary>
    Friend Shared ReadOnly Property STR_7807() As String
        Get
            Return ResourceManager.GetString("STR_7807", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Ajouter un hyperlien.
    '''</summary>
    Friend Shared ReadOnly Property STR_7808() As String
        Get
            Return ResourceManager.GetString("STR_7808", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Supprimer un hyperlien.
    '''</summary>
    Friend Shared ReadOnly Property STR_7809() As String
        Get
            Return ResourceManager.GetString("STR_7809", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Modifier un  nom de zone de texte en changeant le titre d&apos;une zone de texte..
    '''</summary>
    Friend Shared ReadOnly Property STR_7810() As String
        Get
            Return ResourceManager.GetString("STR_7810", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Télécharger un hyperlien.
    '''</summary>
    Friend Shared ReadOnly Property STR_7900() As String
        Get
            Return ResourceManager.GetString("STR_7900", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Télécharger une zone de texte..
    '''</summary>
    Friend Shared ReadOnly Property STR_7901() As String
        Get
            Return ResourceManager.GetString("STR_7901", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Travail soutenu.
    '''</summary>
    Friend Shared ReadOnly Property STR_800() As String
        Get
            Return ResourceManager.GetString("STR_800", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Historique des versions.
    '''</summary>
    Friend Shared ReadOnly Property STR_8000() As String
        Get
            Return ResourceManager.GetString("STR_8000", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to J&apos;accepte de gérer mes propres paramètres, de me référer aux guides documentés et d&apos;utiliser le support informatique (email, forum, etc.).
    '''</summary>
    Friend Shared ReadOnly Property STR_8001() As String
        Get
            Return ResourceManager.GetString("STR_8001", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Griser la case à cocher pour masquer l&apos;ensemble des questions dans les Zones de texte..
    '''</summary>
    Friend Shared ReadOnly Property STR_8002() As String
        Get
            Return ResourceManager.GetString("STR_8002", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Formulaire statique.
    '''</summary>
    Friend Shared ReadOnly Property STR_8003() As String
        Get
            Return ResourceManager.GetString("STR_8003", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8004() As String
        Get
            Return ResourceManager.GetString("STR_8004", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8005() As String
        Get
            Return ResourceManager.GetString("STR_8005", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8006() As String
        Get
            Return ResourceManager.GetString("STR_8006", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le TEA ne s&apos;ouvre pas..
    '''</summary>
    Friend Shared ReadOnly Property STR_8007() As String
        Get
            Return ResourceManager.GetString("STR_8007", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to TEA répond rapidement..
    '''</summary>
    Friend Shared ReadOnly Property STR_8008() As String
        Get
            Return ResourceManager.GetString("STR_8008", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Il manque des panneaux. Contactez-nous svp.
    '''</summary>
    Friend Shared ReadOnly Property STR_8009() As String
        Get
            Return ResourceManager.GetString("STR_8009", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Fréquence de fermeture et ouverture.
    '''</summary>
    Friend Shared ReadOnly Property STR_801() As String
        Get
            Return ResourceManager.GetString("STR_801", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Excel se ferme inopinément..
    '''</summary>
    Friend Shared ReadOnly Property STR_8010() As String
        Get
            Return ResourceManager.GetString("STR_8010", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to L&apos;installation s&apos;est déroulée sans interruption (&quot;Copy Install rule&quot; ne répond pas)..
    '''</summary>
    Friend Shared ReadOnly Property STR_8011() As String
        Get
            Return ResourceManager.GetString("STR_8011", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Il manque des panneaux ou le contenu des panneaux n&apos;est pas affiché..
    '''</summary>
    Friend Shared ReadOnly Property STR_8012() As String
        Get
            Return ResourceManager.GetString("STR_8012", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8013() As String
        Get
            Return ResourceManager.GetString("STR_8013", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8014() As String
        Get
            Return ResourceManager.GetString("STR_8014", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8015() As String
        Get
            Return ResourceManager.GetString("STR_8015", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8016() As String
        Get
            Return ResourceManager.GetString("STR_8016", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le TEA ne s&apos;ouvre pas.
    '''</summary>
    Friend Shared ReadOnly Property STR_8017() As String
        Get
            Return ResourceManager.GetString("STR_8017", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Redémarrez le programme et recommmencez.
    '''</summary>
    Friend Shared ReadOnly Property STR_8018() As String
        Get
            Return ResourceManager.GetString("STR_8018", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Installation recommencée.
    '''</summary>
    Friend Shared ReadOnly Property STR_8019() As String
        Get
            Return ResourceManager.GetString("STR_8019", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Lancer le TEA..
    '''</summary>
    Friend Shared ReadOnly Property STR_802() As String
        Get
            Return ResourceManager.GetString("STR_802", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Si la version actuelle du TEA est rapide, pas la peine de valider les méthodes.
    '''</summary>
    Friend Shared ReadOnly Property STR_8020() As String
        Get
            Return ResourceManager.GetString("STR_8020", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Description.
    '''</summary>
    Friend Shared ReadOnly Property STR_803() As String
        Get
            Return ResourceManager.GetString("STR_803", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Symptômes.
    '''</summary>
    Friend Shared ReadOnly Property STR_804() As String
        Get
            Return ResourceManager.GetString("STR_804", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Marche à suivre.
    '''</summary>
    Friend Shared ReadOnly Property STR_805() As String
        Get
            Return ResourceManager.GetString("STR_805", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cliquez sur à côté de url et_ paste (coller) la nouvelle..
    '''</summary>
    Friend Shared ReadOnly Property STR_806() As String
        Get
            Return ResourceManager.GetString("STR_806", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le formulaire ne peut pas être cliqué.
    '''</summary>
    Friend Shared ReadOnly Property STR_807() As String
        Get
            Return ResourceManager.GetString("STR_807", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un élément n&apos;est pas signé.
    '''</summary>
    Friend Shared ReadOnly Property STR_8100() As String
        Get
            Return ResourceManager.GetString("STR_8100", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un élément n&apos;est pas approuvé.
    '''</summary>
    Friend Shared ReadOnly Property STR_8101() As String
        Get
            Return ResourceManager.GetString("STR_8101", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Aucun élément n&apos;est manquant.
    '''</summary>
    Friend Shared ReadOnly Property STR_8102() As String
        Get
            Return ResourceManager.GetString("STR_8102", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Installé à nouveau.
    '''</summary>
    Friend Shared ReadOnly Property STR_8103() As String
        Get
            Return ResourceManager.GetString("STR_8103", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Lancer le TEA une fois par mois avec une connection internet pour mettre à jour le logiciel..
    '''</summary>
    Friend Shared ReadOnly Property STR_8104() As String
        Get
            Return ResourceManager.GetString("STR_8104", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Vérifier que le progamme se ferme et s&apos;ouvre lentement lorsqu&apos;il y a une connection au réseau internet avec un logiciel de Vpn en utilisation (Protonvpn, etc.).
    '''</summary>
    Friend Shared ReadOnly Property STR_8105() As String
        Get
            Return ResourceManager.GetString("STR_8105", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le TEA ne peut pas se connecter au réseau internet lors de la fermeture ou de l&apos;ouverture lorsquil y a une connection au réseau internet avec un logiciel de Vpn (Protonvpn, etc.).
    '''</summary>
    Friend Shared ReadOnly Property STR_8106() As String
        Get
            Return ResourceManager.GetString("STR_8106", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le déroulement du TEA peut ralentir ou subir un blocage inattendu..
    '''</summary>
    Friend Shared ReadOnly Property STR_8107() As String
        Get
            Return ResourceManager.GetString("STR_8107", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_8108() As String
        Get
            Return ResourceManager.GetString("STR_8108", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Installation impossible.
    '''</summary>
    Friend Shared ReadOnly Property STR_8109() As String
        Get
            Return ResourceManager.GetString("STR_8109", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Installer le TEA.
    '''</summary>
    Friend Shared ReadOnly Property STR_8110() As String
        Get
            Return ResourceManager.GetString("STR_8110", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Lancer le TEA.
    '''</summary>
    Friend Shared ReadOnly Property STR_8111() As String
        Get
            Return ResourceManager.GetString("STR_8111", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cliquer sur &quot;Installer&quot;..
    '''</summary>
    Friend Shared ReadOnly Property STR_8112() As String
        Get
            Return ResourceManager.GetString("STR_8112", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Cliquer sur &quot;Lancer l&apos;application&quot; ou double-cliquer sur le raccourci .exe..
    '''</summary>
    Friend Shared ReadOnly Property STR_8113() As String
        Get
            Return ResourceManager.GetString("STR_8113", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Subir un blocage considérable.
    '''</summary>
    Friend Shared ReadOnly Property STR_8114() As String
        Get
            Return ResourceManager.GetString("STR_8114", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Fermer le TEA. Cliquer avec le bouton droit sur &apos;Démarrer&apos;. Cliquer &apos;Exécuter&apos; et taper %appdata%. Recherchez et supprimer le dossier suivant: &apos;\GalviNor&apos;. Déconnecter vous du réseau internet. Recommencer à Installer le TEA..
    '''</summary>
    Friend Shared ReadOnly Property STR_8115() As String
        Get
            Return ResourceManager.GetString("STR_8115", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Accepter toutes les méthodes.
    '''</summary>
    Friend Shared ReadOnly Property STR_8116() As String
        Get
            Return ResourceManager.GetString("STR_8116", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Ce dossier ne peut pas être accepté. Contactez GalviNor-Varennes..
    '''</summary>
    Friend Shared ReadOnly Property STR_8117() As String
        Get
            Return ResourceManager.GetString("STR_8117", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to L&apos;importation des méthodes est refusée..
    '''</summary>
    Friend Shared ReadOnly Property STR_8118() As String
        Get
            Return ResourceManager.GetString("STR_8118", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Vérifier que le TEA soit installé au lieu d&apos;être lancé en mode Démo. Vérifier que le TEA soit ouvert plutot que fermé..
    '''</summary>
    Friend Shared ReadOnly Property STR_8119() As String
        Get
            Return ResourceManager.GetString("STR_8119", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Déjà connu et répertorié. Bug connu..
    '''</summary>
    Friend Shared ReadOnly Property STR_8200() As String
        Get
            Return ResourceManager.GetString("STR_8200", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Aucune influence. Supprimer le message d&apos;erreur..
    '''</summary>
    Friend Shared ReadOnly Property STR_8201() As String
        Get
            Return ResourceManager.GetString("STR_8201", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Erreur de conception du programme. Empêcher que le problème ne revienne..
    '''</summary>
    Friend Shared ReadOnly Property STR_8202() As String
        Get
            Return ResourceManager.GetString("STR_8202", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Supprimer le TEA en lançant le fichier &quot;Install_TEA.bat&quot; dans le dossier &quot;Setup&quot;..
    '''</summary>
    Friend Shared ReadOnly Property STR_8203() As String
        Get
            Return ResourceManager.GetString("STR_8203", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Méthode de validation.
    '''</summary>
    Friend Shared ReadOnly Property STR_850() As String
        Get
            Return ResourceManager.GetString("STR_850", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Installation.
    '''</summary>
    Friend Shared ReadOnly Property STR_860() As String
        Get
            Return ResourceManager.GetString("STR_860", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Redémarrez Excel et cliquez sur l&apos;onglet &apos;Audit&apos;. Cliquez sur le bouton &apos;Sauvegarder Audit&apos;. Placez la clé USB à l&apos;endroit où le fichier .EMS est lu. Redémarrez Excel.
    '''</summary>
    Friend Shared ReadOnly Property STR_870() As String
        Get
            Return ResourceManager.GetString("STR_870", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Onglet &apos;Audit&apos;. Onglet &apos;Fichier en cours de traitement&apos;. Onyhlet &apos;EMS&apos;..
    '''</summary>
    Friend Shared ReadOnly Property STR_871() As String
        Get
            Return ResourceManager.GetString("STR_871", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Si l&apos;&apos;information entrée manuellement, est seulement sauvegardé  dans le fichier .NRCan si le bouton &apos;Sauvegarder Audit&apos; est cliqué..
    '''</summary>
    Friend Shared ReadOnly Property STR_872() As String
        Get
            Return ResourceManager.GetString("STR_872", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Si il n&apos;y a pas de différence de récupération et sauvegarde entre le fichier .EMS et le .NRCan, contactez GalviNor-Varennes..
    '''</summary>
    Friend Shared ReadOnly Property STR_873() As String
        Get
            Return ResourceManager.GetString("STR_873", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Une erreur de sauvegarde, étiquete changée en &quot;1980&quot;..
    '''</summary>
    Friend Shared ReadOnly Property STR_880() As String
        Get
            Return ResourceManager.GetString("STR_880", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Normal..
    '''</summary>
    Friend Shared ReadOnly Property STR_900() As String
        Get
            Return ResourceManager.GetString("STR_900", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Éléments Manquants.
    '''</summary>
    Friend Shared ReadOnly Property STR_9000() As String
        Get
            Return ResourceManager.GetString("STR_9000", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Installé à nouveau.
    '''</summary>
    Friend Shared ReadOnly Property STR_9001() As String
        Get
            Return ResourceManager.GetString("STR_9001", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Préparer les fichiers de simulation..
    '''</summary>
    Friend Shared ReadOnly Property STR_9002() As String
        Get
            Return ResourceManager.GetString("STR_9002", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Pas de fichier.
    '''</summary>
    Friend Shared ReadOnly Property STR_9003() As String
        Get
            Return ResourceManager.GetString("STR_9003", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Plusieurs fichiers dans un nouveau dossier..
    '''</summary>
    Friend Shared ReadOnly Property STR_9004() As String
        Get
            Return ResourceManager.GetString("STR_9004", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un fichier =&gt; un nouveau dossier..
    '''</summary>
    Friend Shared ReadOnly Property STR_9005() As String
        Get
            Return ResourceManager.GetString("STR_9005", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un fichier =&gt; seulement le bon dossier..
    '''</summary>
    Friend Shared ReadOnly Property STR_9006() As String
        Get
            Return ResourceManager.GetString("STR_9006", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un fichier =&gt; un nouveau dossier..
    '''</summary>
    Friend Shared ReadOnly Property STR_9007() As String
        Get
            Return ResourceManager.GetString("STR_9007", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Un fichier =&gt; le bon dossier..
    '''</summary>
    Friend Shared ReadOnly Property STR_9008() As String
        Get
            Return ResourceManager.GetString("STR_9008", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Améliorer....
    '''</summary>
    Friend Shared ReadOnly Property STR_9009() As String
        Get
            Return ResourceManager.GetString("STR_9009", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Besoin d&apos;assistance..
    '''</summary>
    Friend Shared ReadOnly Property STR_901() As String
        Get
            Return ResourceManager.GetString("STR_901", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Aggravé.
    '''</summary>
    Friend Shared ReadOnly Property STR_9010() As String
        Get
            Return ResourceManager.GetString("STR_9010", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Améliorer le TEA une fois par mois..
    '''</summary>
    Friend Shared ReadOnly Property STR_9011() As String
        Get
            Return ResourceManager.GetString("STR_9011", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Puis cliquer Installer à nouveau. Limitation de 1000.
    '''</summary>
    Friend Shared ReadOnly Property STR_9012() As String
        Get
            Return ResourceManager.GetString("STR_9012", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Gérer vos paramètres. Les locaux.
    '''</summary>
    Friend Shared ReadOnly Property STR_9013() As String
        Get
            Return ResourceManager.GetString("STR_9013", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Corrigé dans la nouvelle version.
    '''</summary>
    Friend Shared ReadOnly Property STR_9014() As String
        Get
            Return ResourceManager.GetString("STR_9014", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Pas corrigé dans la nouvelle démo..
    '''</summary>
    Friend Shared ReadOnly Property STR_9015() As String
        Get
            Return ResourceManager.GetString("STR_9015", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Possiblement impossible à corriger..
    '''</summary>
    Friend Shared ReadOnly Property STR_9016() As String
        Get
            Return ResourceManager.GetString("STR_9016", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Aucune demande formule.
    '''</summary>
    Friend Shared ReadOnly Property STR_9017() As String
        Get
            Return ResourceManager.GetString("STR_9017", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Patienter le temps indiqué.
    '''</summary>
    Friend Shared ReadOnly Property STR_9018() As String
        Get
            Return ResourceManager.GetString("STR_9018", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Vérifier si un Office de Microsoft Excel de 32-bit est installé..
    '''</summary>
    Friend Shared ReadOnly Property STR_9019() As String
        Get
            Return ResourceManager.GetString("STR_9019", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Lancer la récupération du fichier..
    '''</summary>
    Friend Shared ReadOnly Property STR_902() As String
        Get
            Return ResourceManager.GetString("STR_902", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Vérifier que la version de Microsoft Excel soit 32-bit..
    '''</summary>
    Friend Shared ReadOnly Property STR_9020() As String
        Get
            Return ResourceManager.GetString("STR_9020", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Supprimer exactement la méthode en conflit..
    '''</summary>
    Friend Shared ReadOnly Property STR_9021() As String
        Get
            Return ResourceManager.GetString("STR_9021", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Vérifier s&apos;il manque une méthode..
    '''</summary>
    Friend Shared ReadOnly Property STR_9022() As String
        Get
            Return ResourceManager.GetString("STR_9022", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Importer la simulation en conflit..
    '''</summary>
    Friend Shared ReadOnly Property STR_9023() As String
        Get
            Return ResourceManager.GetString("STR_9023", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Vérifier si le processus DLL de Kernel32 existe..
    '''</summary>
    Friend Shared ReadOnly Property STR_9024() As String
        Get
            Return ResourceManager.GetString("STR_9024", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Le système de fichier est différent de la version minimale pour lancer le TEA.
    '''</summary>
    Friend Shared ReadOnly Property STR_9025() As String
        Get
            Return ResourceManager.GetString("STR_9025", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Garder seulement la première instance du serveur..
    '''</summary>
    Friend Shared ReadOnly Property STR_9026() As String
        Get
            Return ResourceManager.GetString("STR_9026", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Conformer le fichier..
    '''</summary>
    Friend Shared ReadOnly Property STR_9027() As String
        Get
            Return ResourceManager.GetString("STR_9027", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Corriger le système de stockage de fichiers local..
    '''</summary>
    Friend Shared ReadOnly Property STR_9028() As String
        Get
            Return ResourceManager.GetString("STR_9028", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to S&apos;assurer de maximiser l&apos;espace disque vide. Si nécessaire, installez le logiciel sur un autre disque avec beaucoup d&apos;espace vide..
    '''</summary>
    Friend Shared ReadOnly Property STR_9029() As String
        Get
            Return ResourceManager.GetString("STR_9029", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property STR_903() As String
        Get
            Return ResourceManager.GetString("STR_903", resourceCulture)
        End Get
    End Property

    '''<summary>
    '''  Looks up a localized string similar to Garder seulement le dossier du serveur en ouverture avec l&apos;information correcte..
    '''</summary>
    Friend Shared ReadOnly Property STR_9030() As String
        Get
            Return ResourceManager.GetString("STR_9030", resourceCulture)
        End Get
    End Property

End Class
