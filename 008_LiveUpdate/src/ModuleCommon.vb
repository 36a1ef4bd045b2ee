Public Module ModuleCommon

    ' numero di tentativi di ritorna se il CRC non corrisponde
    Public Const RETRY_CRC As Short = 3
    ' Nomi delle cartelle per conservare gli aggiornamenti dei programmi
    Public Const BACKUP_DIR_NAME As String = "Backup"
    Public Const TEMP_DIR_NAME As String = "UpdateFiles"
    Public Const XML_TEMP_FILE_NAME As String = "Temp.xml" 'nome del file temporaneo nel caso di .xml aggiuntivi

End Module
