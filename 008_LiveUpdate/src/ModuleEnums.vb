Public Module ModuleEnums

    ' Azione da eseguire
    Public Enum eActions As Byte
        NONE = 0
        CREATED = 1
        UPDATED = 2
        EXECUTE = 3
        DELETE = 4
    End Enum


    ' Tipo di operazione
    Public Enum eTypes As Byte
        NONE = 0
        FILE = 1
        ACTION = 2
    End Enum


    ' Stati di esecuzione
    Public Enum eStatus As Byte
        WAITING = 0
        RUNNING = 1
        FINISHED = 2
        STOPPED = 3
    End Enum


End Module
