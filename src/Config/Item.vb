' Names configuration settings as enum keys grouped by value type: Bool, Int, Dec and Str each
' hold their own eID enum, so the namespace gives a setting's type and the member names the
' setting.
Namespace Config
Namespace Bool
    ''' <summary>
    ''' Members take implicit values from 0 in declaration order, so inserting or reordering shifts
    ''' the number of every later member.
    ''' </summary>
    Public Enum eID
        VERSO_SIGNATURE_Is
        SAUVEGARDE_ORDRE_Auto
        VERSO_Unique
        RECTO_SIGNATURE_Is
        CHEQUE_SECURITE_Is
        CHEQUE_BARRE_Is
        UTILISATEUR_Is
        PREMIER_LANCEMENT_Is
    End Enum
End Namespace


Namespace Int
    ''' <summary>
    ''' Numbering restarts at 0 in each namespace, so one number names different settings in Int,
    ''' Dec and Str; only the enum type tells them apart.
    ''' </summary>
    Public Enum eID
        VERSO_Align_X
        VERSO_Align_Y
        VERSO_Police_Style
        EXCEL_CHEQUE_COL_Ordre
        EXCEL_CHEQUE_COL_Montant
        EXCEL_CHEQUE_COL_Adossement
        EXCEL_CHEQUE_Ligne_Debut
        BANQUE_ID
        RECTO_Police_Style
        CHEQUE_BARRE_Police_Style
        IMPRIMANTE_Sens
        VERSION_Num
    End Enum
End Namespace

Namespace Dec
    Public Enum eID
        VERSO_Police_Taille
        RECTO_Police_Taille
        CHEQUE_BARRE_Police_Taille
    End Enum
End Namespace

Namespace [Str]
    Public Enum eID
        VERSO_Police_Nom
        VERSO_Couleur
        CHEQUE_Ville
        RECTO_Police_Nom
        RECTO_Couleur
        CHEQUE_SECURITE_Caractere
        CHEQUE_BARRE_Police_Nom
        CHEQUE_BARRE_Couleur
        VERSO_Content
        CHEQUE_BARRE_Content
        ALPENVELOPPE_Path

    End Enum
End Namespace


End Namespace
