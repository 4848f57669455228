''' <summary>
''' Shared constants: separator markers for messages and file transfers, a version string, a MAC
''' list file path and a placeholder text.
''' </summary>
Friend Class Globales
    Public Const sTrennDateiTransfer As String = "<trenn>DATA</trenn>"
    Public Const sTrennVerbindungsInformationen As String = "<trenn>VerbindungsInfo</trenn>"
    Public Const sVersion As String = "1.44"
    Public Const sMACListDateiPfad As String = ".mac.list"
    Public Const sReplaceWithMAC As String = "Replace with MAC ..."
    Public Const sFileTransferInfoTrenn As String = "/!.!\"
    Public Const fleTrennzeichen As String = "trenn\\.//trenn"
End Class
