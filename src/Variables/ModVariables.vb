' Holds shared public settings: relative file names for the signature image and the Access
' database, extensions for backup and bank files, the backup password, and relative help page
' paths.
Namespace Variables
Module ModVariables

    ' Noms
    Public SIGNATURE_Path As String = "\signature.png"
    Public DATABASE_Path As String = "\base.mdb"

    ' Extensions de fichier
    Public SAUVEGARDE_Extension As String = "mimenex_back"
    Public BANQUE_Extension As String = "mimenex_banque"

    ' Password des Data de bases autre
    Public SAUVEGARDE_Password As String = "<BACKUP_PASSWORD>"

#Region "Liens utiles"

    Public LIEN_Aide As String = "/logiciel_cheque/aide.aspx"
    Public LIEN_Faq As String = "/logiciel_cheque/faq.aspx"
    Public LIEN_Support As String = "/support.aspx"

#End Region

End Module
End Namespace
