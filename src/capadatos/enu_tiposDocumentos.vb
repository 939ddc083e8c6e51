Namespace Global.capadatos.samm_datos
    ''' <summary>Tipos de documento (id de doc_tipoDocumento).</summary>
    Public Enum enu_tiposDocumentos
        Requisicion = 3
    End Enum
End Namespace
