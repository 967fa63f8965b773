Option Strict On
Option Explicit On



Partial Friend Class Francais
    
    '''<summary>
    '''  Looks up a localized string similar to Paramètres de valeurs des intrants avec des renseignements provenant d&apos;une source externe.
    '''</summary>
    Friend Shared ReadOnly Property STR_9031() As String
        Get
            Return ResourceManager.GetString("STR_9031", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Définitions de point de consigne.
    '''</summary>
    Friend Shared ReadOnly Property STR_9032() As String
        Get
            Return ResourceManager.GetString("STR_9032", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Caractéristiques techniques équipement.
    '''</summary>
    Friend Shared ReadOnly Property STR_9033() As String
        Get
            Return ResourceManager.GetString("STR_9033", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Carte No Opération par Cerema.
    '''</summary>
    Friend Shared ReadOnly Property STR_9034() As String
        Get
            Return ResourceManager.GetString("STR_9034", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Paramètres source de données liées.
    '''</summary>
    Friend Shared ReadOnly Property STR_9035() As String
        Get
            Return ResourceManager.GetString("STR_9035", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Outil pour calculer un Cerema lors de l&apos;exportation du scénario actif.
    '''</summary>
    Friend Shared ReadOnly Property STR_9036() As String
        Get
            Return ResourceManager.GetString("STR_9036", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Cerema additionnel.
    '''</summary>
    Friend Shared ReadOnly Property STR_9037() As String
        Get
            Return ResourceManager.GetString("STR_9037", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Transfert.
    '''</summary>
    Friend Shared ReadOnly Property STR_9038() As String
        Get
            Return ResourceManager.GetString("STR_9038", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Actualiser Canevas.
    '''</summary>
    Friend Shared ReadOnly Property STR_9039() As String
        Get
            Return ResourceManager.GetString("STR_9039", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Fin de traitement.
    '''</summary>
    Friend Shared ReadOnly Property STR_904() As String
        Get
            Return ResourceManager.GetString("STR_904", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Recensement liste de tâches.
    '''</summary>
    Friend Shared ReadOnly Property STR_9040() As String
        Get
            Return ResourceManager.GetString("STR_9040", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Mesures des paramètres requis aux tests (temp./débit/pression).
    '''</summary>
    Friend Shared ReadOnly Property STR_9041() As String
        Get
            Return ResourceManager.GetString("STR_9041", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Calibration des instruments de mesure sur le terrain.
    '''</summary>
    Friend Shared ReadOnly Property STR_9042() As String
        Get
            Return ResourceManager.GetString("STR_9042", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Paramètres requis aux tests (temp./débit/pression).
    '''</summary>
    Friend Shared ReadOnly Property STR_9043() As String
        Get
            Return ResourceManager.GetString("STR_9043", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Instruments de mesure installés.
    '''</summary>
    Friend Shared ReadOnly Property STR_9044() As String
        Get
            Return ResourceManager.GetString("STR_9044", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Réalisation des essais (température/débit/pression).
    '''</summary>
    Friend Shared ReadOnly Property STR_9045() As String
        Get
            Return ResourceManager.GetString("STR_9045", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mesure des paramètres (température/débit/pression).
    '''</summary>
    Friend Shared ReadOnly Property STR_9046() As String
        Get
            Return ResourceManager.GetString("STR_9046", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Propriété des données.
    '''</summary>
    Friend Shared ReadOnly Property STR_9047() As String
        Get
            Return ResourceManager.GetString("STR_9047", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Besoin Propriétés.
    '''</summary>
    Friend Shared ReadOnly Property STR_9048() As String
        Get
            Return ResourceManager.GetString("STR_9048", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Propriétés.
    '''</summary>
    Friend Shared ReadOnly Property STR_9049() As String
        Get
            Return ResourceManager.GetString("STR_9049", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs mesurées/calculés avec et sans le projet.
    '''</summary>
    Friend Shared ReadOnly Property STR_905() As String
        Get
            Return ResourceManager.GetString("STR_905", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Intrants.
    '''</summary>
    Friend Shared ReadOnly Property STR_9050() As String
        Get
            Return ResourceManager.GetString("STR_9050", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Algorithme de calculs terminé.
    '''</summary>
    Friend Shared ReadOnly Property STR_9051() As String
        Get
            Return ResourceManager.GetString("STR_9051", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Carte barème.
    '''</summary>
    Friend Shared ReadOnly Property STR_9052() As String
        Get
            Return ResourceManager.GetString("STR_9052", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Rapport des activités/résultats.
    '''</summary>
    Friend Shared ReadOnly Property STR_9053() As String
        Get
            Return ResourceManager.GetString("STR_9053", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Gaz secs.
    '''</summary>
    Friend Shared ReadOnly Property STR_9054() As String
        Get
            Return ResourceManager.GetString("STR_9054", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Rapport.
    '''</summary>
    Friend Shared ReadOnly Property STR_9055() As String
        Get
            Return ResourceManager.GetString("STR_9055", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ballons thermiques.
    '''</summary>
    Friend Shared ReadOnly Property STR_9056() As String
        Get
            Return ResourceManager.GetString("STR_9056", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Aucun actionnement.
    '''</summary>
    Friend Shared ReadOnly Property STR_9057() As String
        Get
            Return ResourceManager.GetString("STR_9057", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Marche.
    '''</summary>
    Friend Shared ReadOnly Property STR_9058() As String
        Get
            Return ResourceManager.GetString("STR_9058", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Pompe/ventilateur.
    '''</summary>
    Friend Shared ReadOnly Property STR_9059() As String
        Get
            Return ResourceManager.GetString("STR_9059", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Confirmation Calculs manuels.
    '''</summary>
    Friend Shared ReadOnly Property STR_906() As String
        Get
            Return ResourceManager.GetString("STR_906", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Point de consigne.
    '''</summary>
    Friend Shared ReadOnly Property STR_9060() As String
        Get
            Return ResourceManager.GetString("STR_9060", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Cycles.
    '''</summary>
    Friend Shared ReadOnly Property STR_9061() As String
        Get
            Return ResourceManager.GetString("STR_9061", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Circulateurs.
    '''</summary>
    Friend Shared ReadOnly Property STR_9062() As String
        Get
            Return ResourceManager.GetString("STR_9062", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Consommation.
    '''</summary>
    Friend Shared ReadOnly Property STR_9063() As String
        Get
            Return ResourceManager.GetString("STR_9063", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Entente d&apos;approvisionnement.
    '''</summary>
    Friend Shared ReadOnly Property STR_9064() As String
        Get
            Return ResourceManager.GetString("STR_9064", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Réception des lectures.
    '''</summary>
    Friend Shared ReadOnly Property STR_9065() As String
        Get
            Return ResourceManager.GetString("STR_9065", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Besoin de capteurs.
    '''</summary>
    Friend Shared ReadOnly Property STR_9066() As String
        Get
            Return ResourceManager.GetString("STR_9066", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Allumage/extinction.
    '''</summary>
    Friend Shared ReadOnly Property STR_9067() As String
        Get
            Return ResourceManager.GetString("STR_9067", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Actionneurs/info vendeur.
    '''</summary>
    Friend Shared ReadOnly Property STR_9068() As String
        Get
            Return ResourceManager.GetString("STR_9068", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mise en mode.
    '''</summary>
    Friend Shared ReadOnly Property STR_9069() As String
        Get
            Return ResourceManager.GetString("STR_9069", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Confirmation automatique.
    '''</summary>
    Friend Shared ReadOnly Property STR_907() As String
        Get
            Return ResourceManager.GetString("STR_907", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Besoin d&apos;autres pompes/ventilateurs.
    '''</summary>
    Friend Shared ReadOnly Property STR_9070() As String
        Get
            Return ResourceManager.GetString("STR_9070", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mode requis.
    '''</summary>
    Friend Shared ReadOnly Property STR_9071() As String
        Get
            Return ResourceManager.GetString("STR_9071", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mode par défaut.
    '''</summary>
    Friend Shared ReadOnly Property STR_9072() As String
        Get
            Return ResourceManager.GetString("STR_9072", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Matériel supplémentaire via carte no opération.
    '''</summary>
    Friend Shared ReadOnly Property STR_9073() As String
        Get
            Return ResourceManager.GetString("STR_9073", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to état valeur.
    '''</summary>
    Friend Shared ReadOnly Property STR_9074() As String
        Get
            Return ResourceManager.GetString("STR_9074", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Possibilité prolongation période de calcul.
    '''</summary>
    Friend Shared ReadOnly Property STR_9075() As String
        Get
            Return ResourceManager.GetString("STR_9075", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout d&apos;autres périphériques d&apos;applications.
    '''</summary>
    Friend Shared ReadOnly Property STR_9076() As String
        Get
            Return ResourceManager.GetString("STR_9076", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Actualisation des données reçues.
    '''</summary>
    Friend Shared ReadOnly Property STR_9077() As String
        Get
            Return ResourceManager.GetString("STR_9077", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajustement liste des périphériques.
    '''</summary>
    Friend Shared ReadOnly Property STR_9078() As String
        Get
            Return ResourceManager.GetString("STR_9078", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Plage de mesure (min-max).
    '''</summary>
    Friend Shared ReadOnly Property STR_9079() As String
        Get
            Return ResourceManager.GetString("STR_9079", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Aucune action à effectuer.
    '''</summary>
    Friend Shared ReadOnly Property STR_908() As String
        Get
            Return ResourceManager.GetString("STR_908", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajustement liste des intrants.
    '''</summary>
    Friend Shared ReadOnly Property STR_9080() As String
        Get
            Return ResourceManager.GetString("STR_9080", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout des paramètres &apos;requis aux tests&apos; (autres que température/débit/pression).
    '''</summary>
    Friend Shared ReadOnly Property STR_9081() As String
        Get
            Return ResourceManager.GetString("STR_9081", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout paramètres &apos;autres valeurs à mesurer&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_9082() As String
        Get
            Return ResourceManager.GetString("STR_9082", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout paramètres statiques.
    '''</summary>
    Friend Shared ReadOnly Property STR_9083() As String
        Get
            Return ResourceManager.GetString("STR_9083", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Paramètres de plages de mesures et unités de mesure.
    '''</summary>
    Friend Shared ReadOnly Property STR_9084() As String
        Get
            Return ResourceManager.GetString("STR_9084", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Besoin d&apos;instrument de mesure en plus.
    '''</summary>
    Friend Shared ReadOnly Property STR_9085() As String
        Get
            Return ResourceManager.GetString("STR_9085", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Réglage et configuration des périphériques.
    '''</summary>
    Friend Shared ReadOnly Property STR_9086() As String
        Get
            Return ResourceManager.GetString("STR_9086", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Aucun renseignement externe requis.
    '''</summary>
    Friend Shared ReadOnly Property STR_9087() As String
        Get
            Return ResourceManager.GetString("STR_9087", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout d&apos;autre information donnée fabriquant/valeur source externe.
    '''</summary>
    Friend Shared ReadOnly Property STR_9088() As String
        Get
            Return ResourceManager.GetString("STR_9088", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Prolongation de la période d&apos;analyse des résultats.
    '''</summary>
    Friend Shared ReadOnly Property STR_9089() As String
        Get
            Return ResourceManager.GetString("STR_9089", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Actualisation.
    '''</summary>
    Friend Shared ReadOnly Property STR_909() As String
        Get
            Return ResourceManager.GetString("STR_909", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Vérification de la caractérisation/paramètres aux tests.
    '''</summary>
    Friend Shared ReadOnly Property STR_9090() As String
        Get
            Return ResourceManager.GetString("STR_9090", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Vérification de la caractérisation/point de consigne.
    '''</summary>
    Friend Shared ReadOnly Property STR_9091() As String
        Get
            Return ResourceManager.GetString("STR_9091", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Enregistrement.
    '''</summary>
    Friend Shared ReadOnly Property STR_9092() As String
        Get
            Return ResourceManager.GetString("STR_9092", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Période de calcul active.
    '''</summary>
    Friend Shared ReadOnly Property STR_9093() As String
        Get
            Return ResourceManager.GetString("STR_9093", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Intervalle de collection des données.
    '''</summary>
    Friend Shared ReadOnly Property STR_9094() As String
        Get
            Return ResourceManager.GetString("STR_9094", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Réglage par défaut.
    '''</summary>
    Friend Shared ReadOnly Property STR_9095() As String
        Get
            Return ResourceManager.GetString("STR_9095", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Page pour configuration horloge.
    '''</summary>
    Friend Shared ReadOnly Property STR_9096() As String
        Get
            Return ResourceManager.GetString("STR_9096", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Réglage horloge.
    '''</summary>
    Friend Shared ReadOnly Property STR_9097() As String
        Get
            Return ResourceManager.GetString("STR_9097", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Période de calcul.
    '''</summary>
    Friend Shared ReadOnly Property STR_9098() As String
        Get
            Return ResourceManager.GetString("STR_9098", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Données historiques.
    '''</summary>
    Friend Shared ReadOnly Property STR_9099() As String
        Get
            Return ResourceManager.GetString("STR_9099", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Instruments de mesure temp./débit/pression.
    '''</summary>
    Friend Shared ReadOnly Property STR_910() As String
        Get
            Return ResourceManager.GetString("STR_910", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Période de calcul.
    '''</summary>
    Friend Shared ReadOnly Property STR_9100() As String
        Get
            Return ResourceManager.GetString("STR_9100", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Ajout de la table intrants externes.
    '''</summary>
    Friend Shared ReadOnly Property STR_9101() As String
        Get
            Return ResourceManager.GetString("STR_9101", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Ajout de réglage par défaut pour périphériques (automatique).
    '''</summary>
    Friend Shared ReadOnly Property STR_9102() As String
        Get
            Return ResourceManager.GetString("STR_9102", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Vérification/mise à jour table intrants externes.
    '''</summary>
    Friend Shared ReadOnly Property STR_9103() As String
        Get
            Return ResourceManager.GetString("STR_9103", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Changement réglage par défaut pour périphériques (automatique).
    '''</summary>
    Friend Shared ReadOnly Property STR_9104() As String
        Get
            Return ResourceManager.GetString("STR_9104", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Vérification intrants externes &amp; enregistrement données.
    '''</summary>
    Friend Shared ReadOnly Property STR_9105() As String
        Get
            Return ResourceManager.GetString("STR_9105", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Alternatives de contrôle du point de consigne.
    '''</summary>
    Friend Shared ReadOnly Property STR_9106() As String
        Get
            Return ResourceManager.GetString("STR_9106", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeur du point de consigne.
    '''</summary>
    Friend Shared ReadOnly Property STR_9107() As String
        Get
            Return ResourceManager.GetString("STR_9107", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Alternative par défaut.
    '''</summary>
    Friend Shared ReadOnly Property STR_9108() As String
        Get
            Return ResourceManager.GetString("STR_9108", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Stratégie contrôle point de consigne.
    '''</summary>
    Friend Shared ReadOnly Property STR_9109() As String
        Get
            Return ResourceManager.GetString("STR_9109", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Sélection des instruments de mesure temp./débit/pression.
    '''</summary>
    Friend Shared ReadOnly Property STR_911() As String
        Get
            Return ResourceManager.GetString("STR_911", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeur point de consigne.
    '''</summary>
    Friend Shared ReadOnly Property STR_9110() As String
        Get
            Return ResourceManager.GetString("STR_9110", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Autres stratégies/alternatives.
    '''</summary>
    Friend Shared ReadOnly Property STR_9111() As String
        Get
            Return ResourceManager.GetString("STR_9111", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Besoin d&apos;autres périphériques d&apos;applications.
    '''</summary>
    Friend Shared ReadOnly Property STR_9112() As String
        Get
            Return ResourceManager.GetString("STR_9112", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout paramètres &apos;autres valeurs à mesurer&apos; dynamique.
    '''</summary>
    Friend Shared ReadOnly Property STR_9113() As String
        Get
            Return ResourceManager.GetString("STR_9113", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout paramètres &apos;autres valeurs à mesurer&apos; statique.
    '''</summary>
    Friend Shared ReadOnly Property STR_9114() As String
        Get
            Return ResourceManager.GetString("STR_9114", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Réalisation des tests, mesures et enregistrement des valeurs.
    '''</summary>
    Friend Shared ReadOnly Property STR_9115() As String
        Get
            Return ResourceManager.GetString("STR_9115", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Réalisation des tests, mesures et enregistrement des valeurs.
    '''</summary>
    Friend Shared ReadOnly Property STR_9116() As String
        Get
            Return ResourceManager.GetString("STR_9116", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Information donnée fabriquant / valeur source externe.
    '''</summary>
    Friend Shared ReadOnly Property STR_9117() As String
        Get
            Return ResourceManager.GetString("STR_9117", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Propriété de l&apos;information donnée fabriquant.
    '''</summary>
    Friend Shared ReadOnly Property STR_9118() As String
        Get
            Return ResourceManager.GetString("STR_9118", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Source valeur actualisée externe.
    '''</summary>
    Friend Shared ReadOnly Property STR_9119() As String
        Get
            Return ResourceManager.GetString("STR_9119", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Analyse des résultats et rapport.
    '''</summary>
    Friend Shared ReadOnly Property STR_912() As String
        Get
            Return ResourceManager.GetString("STR_912", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Analyse des besoins en autres périphériques d&apos;applications.
    '''</summary>
    Friend Shared ReadOnly Property STR_9120() As String
        Get
            Return ResourceManager.GetString("STR_9120", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Enregistrement valeur source externe et propriété information fabriquant.
    '''</summary>
    Friend Shared ReadOnly Property STR_9121() As String
        Get
            Return ResourceManager.GetString("STR_9121", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Extension de la durée d&apos;analyse des résultats (2 mois).
    '''</summary>
    Friend Shared ReadOnly Property STR_9122() As String
        Get
            Return ResourceManager.GetString("STR_9122", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Création/actualisation des variables calculées.
    '''</summary>
    Friend Shared ReadOnly Property STR_9123() As String
        Get
            Return ResourceManager.GetString("STR_9123", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Utilisation variables calculées pour caractériser pompes et ventilateurs.
    '''</summary>
    Friend Shared ReadOnly Property STR_9124() As String
        Get
            Return ResourceManager.GetString("STR_9124", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Calcul caractéristiques pompes et ventilateurs (manuel).
    '''</summary>
    Friend Shared ReadOnly Property STR_9125() As String
        Get
            Return ResourceManager.GetString("STR_9125", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Remplacement d&apos;intrants par des valeurs mesurées.
    '''</summary>
    Friend Shared ReadOnly Property STR_9126() As String
        Get
            Return ResourceManager.GetString("STR_9126", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Remplacement des valeurs mesurées par les valeurs fixes etc...
    '''</summary>
    Friend Shared ReadOnly Property STR_9127() As String
        Get
            Return ResourceManager.GetString("STR_9127", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Propriété intrants externes.
    '''</summary>
    Friend Shared ReadOnly Property STR_9128() As String
        Get
            Return ResourceManager.GetString("STR_9128", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Propriété liée à d&apos;autres intrants.
    '''</summary>
    Friend Shared ReadOnly Property STR_9129() As String
        Get
            Return ResourceManager.GetString("STR_9129", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajustement du point de consigne automatique.
    '''</summary>
    Friend Shared ReadOnly Property STR_913() As String
        Get
            Return ResourceManager.GetString("STR_913", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Conditions de conformité à un standard.
    '''</summary>
    Friend Shared ReadOnly Property STR_9130() As String
        Get
            Return ResourceManager.GetString("STR_9130", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Conditions additionnelles pour fonctionner en mode spécifique.
    '''</summary>
    Friend Shared ReadOnly Property STR_9131() As String
        Get
            Return ResourceManager.GetString("STR_9131", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Écart de la valeur relevée par rapport à la valeur nominale.
    '''</summary>
    Friend Shared ReadOnly Property STR_9132() As String
        Get
            Return ResourceManager.GetString("STR_9132", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Sélection des instruments de mesure temp./débit/pression.
    '''</summary>
    Friend Shared ReadOnly Property STR_9133() As String
        Get
            Return ResourceManager.GetString("STR_9133", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Question pour l&apos;utilisation des valeurs nominales en place des valeurs relevées.
    '''</summary>
    Friend Shared ReadOnly Property STR_9134() As String
        Get
            Return ResourceManager.GetString("STR_9134", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Période de calcul non échue pour comparer les études.
    '''</summary>
    Friend Shared ReadOnly Property STR_9135() As String
        Get
            Return ResourceManager.GetString("STR_9135", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout de la table calculs manuels.
    '''</summary>
    Friend Shared ReadOnly Property STR_9136() As String
        Get
            Return ResourceManager.GetString("STR_9136", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeur externe sélectionnée pour faire l&apos;analyse des résultats.
    '''</summary>
    Friend Shared ReadOnly Property STR_9137() As String
        Get
            Return ResourceManager.GetString("STR_9137", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Ajout de paramètres d&apos;ajustement automatique point de consigne.
    '''</summary>
    Friend Shared ReadOnly Property STR_9138() As String
        Get
            Return ResourceManager.GetString("STR_9138", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Ajout de la table calculs manuels point de consigne &amp; contrôles.
    '''</summary>
    Friend Shared ReadOnly Property STR_9139() As String
        Get
            Return ResourceManager.GetString("STR_9139", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Validation de la caractérisation de l&apos;installation.
    '''</summary>
    Friend Shared ReadOnly Property STR_914() As String
        Get
            Return ResourceManager.GetString("STR_914", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Enregistrement des valeurs à exclure &amp; choix de l&apos;alternative de remplacement.
    '''</summary>
    Friend Shared ReadOnly Property STR_9140() As String
        Get
            Return ResourceManager.GetString("STR_9140", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Période de calcul non échue &amp; déclaration par l&apos;utilisateur.
    '''</summary>
    Friend Shared ReadOnly Property STR_9141() As String
        Get
            Return ResourceManager.GetString("STR_9141", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Enregistrement des sources valeurs externes.
    '''</summary>
    Friend Shared ReadOnly Property STR_9142() As String
        Get
            Return ResourceManager.GetString("STR_9142", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Liste des activités par tâches &amp; bâtiments.
    '''</summary>
    Friend Shared ReadOnly Property STR_9143() As String
        Get
            Return ResourceManager.GetString("STR_9143", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Enregistrement des informations par tâche.
    '''</summary>
    Friend Shared ReadOnly Property STR_9144() As String
        Get
            Return ResourceManager.GetString("STR_9144", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Piste d&apos;audit.
    '''</summary>
    Friend Shared ReadOnly Property STR_9145() As String
        Get
            Return ResourceManager.GetString("STR_9145", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Période période de calcul.
    '''</summary>
    Friend Shared ReadOnly Property STR_9146() As String
        Get
            Return ResourceManager.GetString("STR_9146", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Test en cours.
    '''</summary>
    Friend Shared ReadOnly Property STR_9147() As String
        Get
            Return ResourceManager.GetString("STR_9147", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Calcul pour période.
    '''</summary>
    Friend Shared ReadOnly Property STR_9148() As String
        Get
            Return ResourceManager.GetString("STR_9148", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs préservées.
    '''</summary>
    Friend Shared ReadOnly Property STR_9149() As String
        Get
            Return ResourceManager.GetString("STR_9149", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Collection des lectures.
    '''</summary>
    Friend Shared ReadOnly Property STR_915() As String
        Get
            Return ResourceManager.GetString("STR_915", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Affichage des résultats.
    '''</summary>
    Friend Shared ReadOnly Property STR_9150() As String
        Get
            Return ResourceManager.GetString("STR_9150", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Rapports d&apos;économie.
    '''</summary>
    Friend Shared ReadOnly Property STR_9151() As String
        Get
            Return ResourceManager.GetString("STR_9151", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Alarme pour action manuelle.
    '''</summary>
    Friend Shared ReadOnly Property STR_9152() As String
        Get
            Return ResourceManager.GetString("STR_9152", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Report de la période de calcul.
    '''</summary>
    Friend Shared ReadOnly Property STR_9153() As String
        Get
            Return ResourceManager.GetString("STR_9153", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajustement du point de consigne avec standard.
    '''</summary>
    Friend Shared ReadOnly Property STR_9154() As String
        Get
            Return ResourceManager.GetString("STR_9154", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Comparaison des valeurs relevées avec les standards.
    '''</summary>
    Friend Shared ReadOnly Property STR_9155() As String
        Get
            Return ResourceManager.GetString("STR_9155", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Vérification mode fonctionnement.
    '''</summary>
    Friend Shared ReadOnly Property STR_9156() As String
        Get
            Return ResourceManager.GetString("STR_9156", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Remplacement valeur externe par valeur nominale.
    '''</summary>
    Friend Shared ReadOnly Property STR_9157() As String
        Get
            Return ResourceManager.GetString("STR_9157", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Niveau de charge et nombre d&apos;équipements en fonction.
    '''</summary>
    Friend Shared ReadOnly Property STR_9158() As String
        Get
            Return ResourceManager.GetString("STR_9158", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Activité par cycle.
    '''</summary>
    Friend Shared ReadOnly Property STR_9159() As String
        Get
            Return ResourceManager.GetString("STR_9159", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mise en état des instruments de mesure.
    '''</summary>
    Friend Shared ReadOnly Property STR_916() As String
        Get
            Return ResourceManager.GetString("STR_916", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Incohérence des mesures.
    '''</summary>
    Friend Shared ReadOnly Property STR_9160() As String
        Get
            Return ResourceManager.GetString("STR_9160", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Arrêts fréquents.
    '''</summary>
    Friend Shared ReadOnly Property STR_9161() As String
        Get
            Return ResourceManager.GetString("STR_9161", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Défectuosité.
    '''</summary>
    Friend Shared ReadOnly Property STR_9162() As String
        Get
            Return ResourceManager.GetString("STR_9162", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Fonctionnement plus fréquent qu&apos;expliqué.
    '''</summary>
    Friend Shared ReadOnly Property STR_9163() As String
        Get
            Return ResourceManager.GetString("STR_9163", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Consommation non eauq.
    '''</summary>
    Friend Shared ReadOnly Property STR_9164() As String
        Get
            Return ResourceManager.GetString("STR_9164", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Subventions.
    '''</summary>
    Friend Shared ReadOnly Property STR_9165() As String
        Get
            Return ResourceManager.GetString("STR_9165", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Calibration en fonction du mode.
    '''</summary>
    Friend Shared ReadOnly Property STR_9166() As String
        Get
            Return ResourceManager.GetString("STR_9166", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Contrôle dérogeant des conditions ciblées.
    '''</summary>
    Friend Shared ReadOnly Property STR_9167() As String
        Get
            Return ResourceManager.GetString("STR_9167", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Correspondance fréquences/Chaleur-frigorie et MBtu-kW.
    '''</summary>
    Friend Shared ReadOnly Property STR_9168() As String
        Get
            Return ResourceManager.GetString("STR_9168", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Historique des actions manuelles par résultat.
    '''</summary>
    Friend Shared ReadOnly Property STR_9169() As String
        Get
            Return ResourceManager.GetString("STR_9169", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Vérification des instruments de mesure.
    '''</summary>
    Friend Shared ReadOnly Property STR_917() As String
        Get
            Return ResourceManager.GetString("STR_917", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Considérations spécifiques.
    '''</summary>
    Friend Shared ReadOnly Property STR_9170() As String
        Get
            Return ResourceManager.GetString("STR_9170", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Utilisation de sources externes.
    '''</summary>
    Friend Shared ReadOnly Property STR_9171() As String
        Get
            Return ResourceManager.GetString("STR_9171", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Fin de vérification équipement UAE / SCE.
    '''</summary>
    Friend Shared ReadOnly Property STR_9172() As String
        Get
            Return ResourceManager.GetString("STR_9172", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Entreposage.
    '''</summary>
    Friend Shared ReadOnly Property STR_9173() As String
        Get
            Return ResourceManager.GetString("STR_9173", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Consultation.
    '''</summary>
    Friend Shared ReadOnly Property STR_9174() As String
        Get
            Return ResourceManager.GetString("STR_9174", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Comparaison.
    '''</summary>
    Friend Shared ReadOnly Property STR_9175() As String
        Get
            Return ResourceManager.GetString("STR_9175", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Impression.
    '''</summary>
    Friend Shared ReadOnly Property STR_9176() As String
        Get
            Return ResourceManager.GetString("STR_9176", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Importer &amp; Exporter.
    '''</summary>
    Friend Shared ReadOnly Property STR_9177() As String
        Get
            Return ResourceManager.GetString("STR_9177", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Stockage de l&apos;information.
    '''</summary>
    Friend Shared ReadOnly Property STR_9178() As String
        Get
            Return ResourceManager.GetString("STR_9178", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Transfert des données.
    '''</summary>
    Friend Shared ReadOnly Property STR_9179() As String
        Get
            Return ResourceManager.GetString("STR_9179", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Actionnement manuel.
    '''</summary>
    Friend Shared ReadOnly Property STR_918() As String
        Get
            Return ResourceManager.GetString("STR_918", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Actualisation données.
    '''</summary>
    Friend Shared ReadOnly Property STR_9180() As String
        Get
            Return ResourceManager.GetString("STR_9180", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Contrôle d&apos;accès.
    '''</summary>
    Friend Shared ReadOnly Property STR_9181() As String
        Get
            Return ResourceManager.GetString("STR_9181", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Mise à jour des versions.
    '''</summary>
    Friend Shared ReadOnly Property STR_9182() As String
        Get
            Return ResourceManager.GetString("STR_9182", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Consignation langues.
    '''</summary>
    Friend Shared ReadOnly Property STR_9183() As String
        Get
            Return ResourceManager.GetString("STR_9183", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Module Atelier.
    '''</summary>
    Friend Shared ReadOnly Property STR_9184() As String
        Get
            Return ResourceManager.GetString("STR_9184", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to *Module Aide.
    '''</summary>
    Friend Shared ReadOnly Property STR_9185() As String
        Get
            Return ResourceManager.GetString("STR_9185", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout de rapport/page/endroit archivage.
    '''</summary>
    Friend Shared ReadOnly Property STR_9186() As String
        Get
            Return ResourceManager.GetString("STR_9186", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout du fichier ASHRAE G36.
    '''</summary>
    Friend Shared ReadOnly Property STR_9187() As String
        Get
            Return ResourceManager.GetString("STR_9187", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Plage de fonctionnement par défaut du matériel.
    '''</summary>
    Friend Shared ReadOnly Property STR_9188() As String
        Get
            Return ResourceManager.GetString("STR_9188", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Vérification des intrants externes.
    '''</summary>
    Friend Shared ReadOnly Property STR_9189() As String
        Get
            Return ResourceManager.GetString("STR_9189", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Passage en automatique reporté.
    '''</summary>
    Friend Shared ReadOnly Property STR_919() As String
        Get
            Return ResourceManager.GetString("STR_919", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ajout de valeur additionnelle sur le Cerema.
    '''</summary>
    Friend Shared ReadOnly Property STR_9190() As String
        Get
            Return ResourceManager.GetString("STR_9190", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Utilisation des standards ASHRAE.
    '''</summary>
    Friend Shared ReadOnly Property STR_9191() As String
        Get
            Return ResourceManager.GetString("STR_9191", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Développement d&apos;outils de calcul.
    '''</summary>
    Friend Shared ReadOnly Property STR_9192() As String
        Get
            Return ResourceManager.GetString("STR_9192", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Formulaires de mise en œuvre sur papier.
    '''</summary>
    Friend Shared ReadOnly Property STR_9193() As String
        Get
            Return ResourceManager.GetString("STR_9193", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Modèles pré-établis de configuration.
    '''</summary>
    Friend Shared ReadOnly Property STR_9194() As String
        Get
            Return ResourceManager.GetString("STR_9194", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Combinaison de plusieurs principes d&apos;EM.
    '''</summary>
    Friend Shared ReadOnly Property STR_9195() As String
        Get
            Return ResourceManager.GetString("STR_9195", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string.
    '''</summary>
    Friend Shared ReadOnly Property STR_920() As String
        Get
            Return ResourceManager.GetString("STR_920", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Infiltration en C.
    '''</summary>
    Friend Shared ReadOnly Property STR_9200() As String
        Get
            Return ResourceManager.GetString("STR_9200", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Recensement des conditions particulières aux opérations planifiées.
    '''</summary>
    Friend Shared ReadOnly Property STR_9201() As String
        Get
            Return ResourceManager.GetString("STR_9201", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Saluer les décisions des candidats de façon..
    '''</summary>
    Friend Shared ReadOnly Property STR_9202() As String
        Get
            Return ResourceManager.GetString("STR_9202", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to La recherche d&apos;information est claire, pertinente et complète..
    '''</summary>
    Friend Shared ReadOnly Property STR_9203() As String
        Get
            Return ResourceManager.GetString("STR_9203", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Présenter un aperçu de l&apos;application, de façon attractive..
    '''</summary>
    Friend Shared ReadOnly Property STR_9204() As String
        Get
            Return ResourceManager.GetString("STR_9204", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Module/résultat planification.
    '''</summary>
    Friend Shared ReadOnly Property STR_9205() As String
        Get
            Return ResourceManager.GetString("STR_9205", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 1.
    '''</summary>
    Friend Shared ReadOnly Property STR_921() As String
        Get
            Return ResourceManager.GetString("STR_921", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 2.
    '''</summary>
    Friend Shared ReadOnly Property STR_922() As String
        Get
            Return ResourceManager.GetString("STR_922", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 3.
    '''</summary>
    Friend Shared ReadOnly Property STR_923() As String
        Get
            Return ResourceManager.GetString("STR_923", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 4.
    '''</summary>
    Friend Shared ReadOnly Property STR_924() As String
        Get
            Return ResourceManager.GetString("STR_924", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 5.
    '''</summary>
    Friend Shared ReadOnly Property STR_925() As String
        Get
            Return ResourceManager.GetString("STR_925", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 6.
    '''</summary>
    Friend Shared ReadOnly Property STR_926() As String
        Get
            Return ResourceManager.GetString("STR_926", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 7.
    '''</summary>
    Friend Shared ReadOnly Property STR_927() As String
        Get
            Return ResourceManager.GetString("STR_927", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 8.
    '''</summary>
    Friend Shared ReadOnly Property STR_928() As String
        Get
            Return ResourceManager.GetString("STR_928", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 9.
    '''</summary>
    Friend Shared ReadOnly Property STR_929() As String
        Get
            Return ResourceManager.GetString("STR_929", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Valeurs nominales 10.
    '''</summary>
    Friend Shared ReadOnly Property STR_930() As String
        Get
            Return ResourceManager.GetString("STR_930", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans trappe à eau avec contrôle par le ventilateur de la tour..
    '''</summary>
    Friend Shared ReadOnly Property STR_9300() As String
        Get
            Return ResourceManager.GetString("STR_9300", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans trappe à eau avec contrôle par la vanne à 3 voies..
    '''</summary>
    Friend Shared ReadOnly Property STR_9301() As String
        Get
            Return ResourceManager.GetString("STR_9301", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans contrôle par le ventilateur de la tour ou avec la trappe à eau..
    '''</summary>
    Friend Shared ReadOnly Property STR_931() As String
        Get
            Return ResourceManager.GetString("STR_931", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans contrôle par des têtes de pompe variable couplant avec le système différentiel ou avec la température d&apos;alimentation du côté condenseur..
    '''</summary>
    Friend Shared ReadOnly Property STR_932() As String
        Get
            Return ResourceManager.GetString("STR_932", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Sans contrôle par aucun des paramètres..
    '''</summary>
    Friend Shared ReadOnly Property STR_933() As String
        Get
            Return ResourceManager.GetString("STR_933", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans ventilateurs variables avec contrôle par la température de refoulement de l&apos;air dans le BSH..
    '''</summary>
    Friend Shared ReadOnly Property STR_934() As String
        Get
            Return ResourceManager.GetString("STR_934", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans ventilateurs variables avec contrôle par la température de retour de BSH. Le point de consigne est ajusté par la température extérieure..
    '''</summary>
    Friend Shared ReadOnly Property STR_935() As String
        Get
            Return ResourceManager.GetString("STR_935", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans ventilateurs variables avec contrôle par la température de refoulement de l&apos;air dans le BSH..
    '''</summary>
    Friend Shared ReadOnly Property STR_936() As String
        Get
            Return ResourceManager.GetString("STR_936", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans ventilateurs variables avec contrôle par la température de retour de BSH. Le point de consigne est ajusté par la température extérieure..
    '''</summary>
    Friend Shared ReadOnly Property STR_937() As String
        Get
            Return ResourceManager.GetString("STR_937", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans ventilateurs variables avec contrôle à 100 % d&apos;air frais pendant la période économie..
    '''</summary>
    Friend Shared ReadOnly Property STR_938() As String
        Get
            Return ResourceManager.GetString("STR_938", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans ventilateurs variables avec contrôle à 100 % d&apos;air frais pendant la période économie..
    '''</summary>
    Friend Shared ReadOnly Property STR_939() As String
        Get
            Return ResourceManager.GetString("STR_939", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Avec ou sans récupération de la chaleur..
    '''</summary>
    Friend Shared ReadOnly Property STR_940() As String
        Get
            Return ResourceManager.GetString("STR_940", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Les logiciels de simulation spécifiques sont utilisés dans plusieurs programmes. Ces logiciels sont utilisés par plusieurs experts au Canada. Ces logiciels traitent principalement l&apos;évaluation des solutions d&apos;EM.
    '''</summary>
    Friend Shared ReadOnly Property STR_9400() As String
        Get
            Return ResourceManager.GetString("STR_9400", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Des normes sont établies pour apporter une vue d&apos;ensemble de la capacité de plusieurs logiciels. Ces normes établissent des tests standards pour vérifier la conformité des logiciels et assurer que les données transmises sont identiques ainsi que l&apos;intégrité des données entre différents logiciels..
    '''</summary>
    Friend Shared ReadOnly Property STR_9401() As String
        Get
            Return ResourceManager.GetString("STR_9401", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le guide standard pour « La vérification des immeubles » décrit une méthodologie standard pour effectuer un audit énergétique.
    '''</summary>
    Friend Shared ReadOnly Property STR_9402() As String
        Get
            Return ResourceManager.GetString("STR_9402", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ce document présente les méthodologies pour bien mener un audit énergétique des installations de traitement d&apos;air.
    '''</summary>
    Friend Shared ReadOnly Property STR_9403() As String
        Get
            Return ResourceManager.GetString("STR_9403", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ce document présente les méthodologies pour bien mener un audit énergétique dans un bâtiment.
    '''</summary>
    Friend Shared ReadOnly Property STR_9404() As String
        Get
            Return ResourceManager.GetString("STR_9404", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Plusieurs documents sont créés par DOE BETEC. Ces documents établissent une base de connaissances, des outils de support à la planification, la mise en œuvre, la surveillance et la vérification, des outils d&apos;évaluation de l&apos;économie d&apos;énergie et des outils de calcul des adresses de bâtiments..
    '''</summary>
    Friend Shared ReadOnly Property STR_9405() As String
        Get
            Return ResourceManager.GetString("STR_9405", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ces commentaires ont été amenés par tous les intervenants à la formation sur la planification. Ces commentaires sont mentionnés dans la section « Les avis des patrons »..
    '''</summary>
    Friend Shared ReadOnly Property STR_9406() As String
        Get
            Return ResourceManager.GetString("STR_9406", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ces commentaires ont été amenés par tous les intervenants à la formation sur la planification. Ces commentaires sont mentionnés dans la section « Les avis des patrons »..
    '''</summary>
    Friend Shared ReadOnly Property STR_9407() As String
        Get
            Return ResourceManager.GetString("STR_9407", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ce document est un rapport relatif à l&apos;optimisation du point de consigne.
    '''</summary>
    Friend Shared ReadOnly Property STR_9408() As String
        Get
            Return ResourceManager.GetString("STR_9408", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ce guide résulte du projet d&apos;optimisation des stratégies de contrôles à pont mélangeur. Les deux rapports sont au format électronique..
    '''</summary>
    Friend Shared ReadOnly Property STR_9409() As String
        Get
            Return ResourceManager.GetString("STR_9409", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ce « Rapport technologique » traite de la conception et du design de l&apos;application..
    '''</summary>
    Friend Shared ReadOnly Property STR_941() As String
        Get
            Return ResourceManager.GetString("STR_941", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le « Guide d&apos;utilisation » est un extrait du livre. Ce document contient toutes les informations requises pour utiliser les logiciels qui calculent les facteurs d&apos;ouverture à défaut de le faire directement sur Internet..
    '''</summary>
    Friend Shared ReadOnly Property STR_9410() As String
        Get
            Return ResourceManager.GetString("STR_9410", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le rapport est disponible pour les résultats de la vérification des projets qui sont en relation avec le « Géothermal heat pump (GHP) Registered Project Buyers » (GRPB) aux États-Unis d&apos;Amérique. Ces projets sont dans la revue technologique REAP du CFA..
    '''</summary>
    Friend Shared ReadOnly Property STR_9411() As String
        Get
            Return ResourceManager.GetString("STR_9411", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le document « The Measurement Extraction Fault Detection and Diagnostics for Chilled Water Systems » présente une stratégie extrayant les données des mesures de centrale frigorifique et utiliser ces données pour détecter des défauts de système..
    '''</summary>
    Friend Shared ReadOnly Property STR_9412() As String
        Get
            Return ResourceManager.GetString("STR_9412", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le rapport « Evaluation of EnviroCare Champions Middle Studies and Evaluation Cambridge Project » regorge de détails au sujet d&apos;une étude unique décrite dans le projet.
    '''</summary>
    Friend Shared ReadOnly Property STR_9413() As String
        Get
            Return ResourceManager.GetString("STR_9413", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le rapport « Measurement Extraction Fault Detection and Diagnostics for Rooftop Systems » présente une stratégie extrayant des données sur des diagnostiques de problèmes à l&apos;extérieur de l&apos;édifice.
    '''</summary>
    Friend Shared ReadOnly Property STR_9414() As String
        Get
            Return ResourceManager.GetString("STR_9414", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le module « General Information and Defaults » contient toute l&apos;information par défaut de capacité, énergie et consommation d&apos;eau pour l&apos;équipement d&apos;un bâtiment commercial. Ces valeurs sont établies à partir des meilleures recherches disponibles ou sont réputées à l&apos;échelle nationale. Si aucune valeur n&apos;est disponible, les défauts sont réglés par estimation..
    '''</summary>
    Friend Shared ReadOnly Property STR_9415() As String
        Get
            Return ResourceManager.GetString("STR_9415", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le module « Energy Resources » inclut des coûts de l&apos;énergie, des émissions et des facteurs de conversion des ressources. Le module évalue les paramètres nécessaires à la DOE et des relations entre les sources d&apos;énergies..
    '''</summary>
    Friend Shared ReadOnly Property STR_9416() As String
        Get
            Return ResourceManager.GetString("STR_9416", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le module « Commercial Energy Accounting » contient des outils pour emmagasiner les données historiques mensuelles des factures d&apos;utilité ainsi que la classification des bâtiments (privés/publics). BETEC extrait ces données et séquences d&apos;information..
    '''</summary>
    Friend Shared ReadOnly Property STR_9417() As String
        Get
            Return ResourceManager.GetString("STR_9417", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le module « Procedural Audit Guidance » décrit toutes les démarches et tous les chemins à parcourir durant un audit énergétique. Ce module transmet tous les renseignements pertinents groupés en «&#160;guides&#160;» ou «&#160; à suivre&#160;» et comprend les sites Web de BETEC et autres sujets standard pour les auditeurs..
    '''</summary>
    Friend Shared ReadOnly Property STR_9418() As String
        Get
            Return ResourceManager.GetString("STR_9418", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ce document présente la caractérisation des données, les méthodes d&apos;extraction et d&apos;analyse en examinant des balayages de performance effectuées par Bureau of Energy Efficiency..
    '''</summary>
    Friend Shared ReadOnly Property STR_942() As String
        Get
            Return ResourceManager.GetString("STR_942", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Communauté du service public de Calgary et d&apos;Hydro Électricité.
    '''</summary>
    Friend Shared ReadOnly Property STR_943() As String
        Get
            Return ResourceManager.GetString("STR_943", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Efficacité des déshumificateurs au gaz et aux lampes.
    '''</summary>
    Friend Shared ReadOnly Property STR_944() As String
        Get
            Return ResourceManager.GetString("STR_944", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ce document présente la stratégie de décharge d&apos;eau demanda comme besoin secondaire de standardisation et de spécification pour l&apos;équipement commercial de déshumidité..
    '''</summary>
    Friend Shared ReadOnly Property STR_945() As String
        Get
            Return ResourceManager.GetString("STR_945", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Évaluation du champion d&apos;Envirocare dans le projet de Cambridge..
    '''</summary>
    Friend Shared ReadOnly Property STR_946() As String
        Get
            Return ResourceManager.GetString("STR_946", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Cette section comporte tous les documents préparés par des auditeurs DOE BETEC. On retrouve des informations sur le projet en soi, incluant les informations relatives aux données et analyses en plus des matériaux utilisés..
    '''</summary>
    Friend Shared ReadOnly Property STR_947() As String
        Get
            Return ResourceManager.GetString("STR_947", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le rapport «&#160;Energy Input&#160;» (Données énergétiques) décrit tous les données énergétiques disponibles par le logiciel de simulation «&#160;DOE-2&#160;»..
    '''</summary>
    Friend Shared ReadOnly Property STR_948() As String
        Get
            Return ResourceManager.GetString("STR_948", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le projet pour le «&#160;Small Commercial Industry and Institutional Communities&#160;» (SCIC) (Industrie commerciale et communautés institutionnelles) identifie les besoins en industrie selon les communautés, fondés sur des rapports et des ententes entre les maisons d&apos;audits existantes. Il identifie les besoins en outils de formation, la composition de nouveaux outils, les outils appartenant aux itinéraires historiques de la communauté, l&apos;emploi/participation de consumateur, des standards pour les outils d&apos;auditions d&apos;énergie et les techniques différentes pour les petites communautés..
    '''</summary>
    Friend Shared ReadOnly Property STR_949() As String
        Get
            Return ResourceManager.GetString("STR_949", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Événement de vérification RAA 2000 avec EE4.
    '''</summary>
    Friend Shared ReadOnly Property STR_950() As String
        Get
            Return ResourceManager.GetString("STR_950", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Circuits de microélectronique des propriétaires de projet.
    '''</summary>
    Friend Shared ReadOnly Property STR_951() As String
        Get
            Return ResourceManager.GetString("STR_951", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Évolution du point de consigne en vérifiant les conditions à pont mélangeur.
    '''</summary>
    Friend Shared ReadOnly Property STR_952() As String
        Get
            Return ResourceManager.GetString("STR_952", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Le sommaire du groupe de travail fait référence au document «&#160;First Reviewing at June WFT Project&#160;» (Visionnement initial au projet WFT).
    '''</summary>
    Friend Shared ReadOnly Property STR_953() As String
        Get
            Return ResourceManager.GetString("STR_953", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Une des recherches suivantes a été menée à propos du système hybride jeu de postes à récupération sur refroidisseur pour le GRT «&#160;Rapport technologique&#160;» décrivant l&apos;application du logiciel et la recherche à faire relativement à l&apos;univers technique (chauffage, refroidissement)..
    '''</summary>
    Friend Shared ReadOnly Property STR_954() As String
        Get
            Return ResourceManager.GetString("STR_954", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string.
    '''</summary>
    Friend Shared ReadOnly Property STR_955() As String
        Get
            Return ResourceManager.GetString("STR_955", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Fondation de la société de recensement.
    '''</summary>
    Friend Shared ReadOnly Property STR_956() As String
        Get
            Return ResourceManager.GetString("STR_956", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ententes que HARPER a été utilisé pour générer données dans le cadre de la recherche sur Sanyo/C.A. à propos de l&apos;efficacité de la ventilation..
    '''</summary>
    Friend Shared ReadOnly Property STR_957() As String
        Get
            Return ResourceManager.GetString("STR_957", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Ententes confirmées pour analyser le site.
    '''</summary>
    Friend Shared ReadOnly Property STR_958() As String
        Get
            Return ResourceManager.GetString("STR_958", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Fondation de la région Boutique.
    '''</summary>
    Friend Shared ReadOnly Property STR_959() As String
        Get
            Return ResourceManager.GetString("STR_959", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Recherche sur le laminage.
    '''</summary>
    Friend Shared ReadOnly Property STR_960() As String
        Get
            Return ResourceManager.GetString("STR_960", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Atelier sur les MMRC.
    '''</summary>
    Friend Shared ReadOnly Property STR_961() As String
        Get
            Return ResourceManager.GetString("STR_961", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Présentation d&apos;un séminaire sur les facteurs d&apos;ouverture.
    '''</summary>
    Friend Shared ReadOnly Property STR_962() As String
        Get
            Return ResourceManager.GetString("STR_962", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Séminaire sur la stratégie de contrôle.
    '''</summary>
    Friend Shared ReadOnly Property STR_963() As String
        Get
            Return ResourceManager.GetString("STR_963", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Essais.
    '''</summary>
    Friend Shared ReadOnly Property STR_964() As String
        Get
            Return ResourceManager.GetString("STR_964", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Formation sur le logiciel «&#160;ESP-r&#160;».
    '''</summary>
    Friend Shared ReadOnly Property STR_965() As String
        Get
            Return ResourceManager.GetString("STR_965", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Rencontre du groupe de travail.
    '''</summary>
    Friend Shared ReadOnly Property STR_966() As String
        Get
            Return ResourceManager.GetString("STR_966", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Présentation sur l&apos;efficacité des déshumidificateurs au gaz et aux lampes.
    '''</summary>
    Friend Shared ReadOnly Property STR_967() As String
        Get
            Return ResourceManager.GetString("STR_967", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Vision géothermique.
    '''</summary>
    Friend Shared ReadOnly Property STR_968() As String
        Get
            Return ResourceManager.GetString("STR_968", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Réunion des compagnies manufacturières.
    '''</summary>
    Friend Shared ReadOnly Property STR_969() As String
        Get
            Return ResourceManager.GetString("STR_969", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Séminaire sur l&apos;évaluation des économies.
    '''</summary>
    Friend Shared ReadOnly Property STR_970() As String
        Get
            Return ResourceManager.GetString("STR_970", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Présentation sur la façon d&apos;utiliser BEFS.
    '''</summary>
    Friend Shared ReadOnly Property STR_971() As String
        Get
            Return ResourceManager.GetString("STR_971", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Essais V&amp;I.
    '''</summary>
    Friend Shared ReadOnly Property STR_972() As String
        Get
            Return ResourceManager.GetString("STR_972", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Approvisionnement du système.
    '''</summary>
    Friend Shared ReadOnly Property STR_973() As String
        Get
            Return ResourceManager.GetString("STR_973", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Particule de découverte en recherche sur la recommandation formation.
    '''</summary>
    Friend Shared ReadOnly Property STR_974() As String
        Get
            Return ResourceManager.GetString("STR_974", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Recherche sur la recommandation formation.
    '''</summary>
    Friend Shared ReadOnly Property STR_975() As String
        Get
            Return ResourceManager.GetString("STR_975", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Événement réception RRA 2000.
    '''</summary>
    Friend Shared ReadOnly Property STR_976() As String
        Get
            Return ResourceManager.GetString("STR_976", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Looks up a localized string similar to Suivi des projets de recommandation formation.
    '''</summary>
    Friend Shared ReadOnly Property STR_977() As String
        Get
            Return ResourceManager.GetString("STR_977", resourceCulture)
        End Get
    End Property
End Class
