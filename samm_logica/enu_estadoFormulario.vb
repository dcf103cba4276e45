Namespace samm_logica
    ''' <summary>State of a data-entry form; the value is kept across postbacks.</summary>
    Public Enum enu_estadoFormulario
        nuevo = 0
        busqueda = 1
        visualizacion = 2
        duplicar = 3
    End Enum
End Namespace
