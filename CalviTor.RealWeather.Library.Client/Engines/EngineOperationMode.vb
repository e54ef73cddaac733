' Defines three engine operation modes with the explicit Integer values 0, 1 and 2.
Namespace Engines
    Public Enum EngineOperationMode As Integer
        FileMode = 0
        StaticDownload = 1
        DynamicDownload = 2
    End Enum
End Namespace
