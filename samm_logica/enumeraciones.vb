Namespace samm_logica

    ''' <summary>
    ''' Document type ids (doc_tipoDocumento.id, doc_documento.id_tipoDocumento). The numbers go
    ''' into SQL text, so they are the ids of the rows. Members that name the same type under two
    ''' spellings share the value.
    ''' </summary>
    Public Enum enu_tipoDocumento
        Solicitud = 1
        OrdenTrabajo = 2
        orden_trabajo = 2
        Preventa = 3
        Cotizacion = 4
        DocumentoEntrada = 5
        orden_entrada = 5
        requisicion = 6
        orden_compra = 7
        Mantenimiento = 8
        Alquiler = 9
    End Enum

    ''' <summary>Document subtype ids (doc_subtipoDocumento.id). Inicio is the subtype-less start (type 0 states, e.g. expenses).</summary>
    Public Enum enu_subTipoDocumento
        Inicio = 0
    End Enum

    ''' <summary>Subtypes of the incoming document (doc_subtipoDocumento.id).</summary>
    Public Enum enu_subTipoDoc_ingreso
        mantenimiento_correctivo_en_taller = 14
    End Enum

    ''' <summary>Catalogue subtypes (cat_subTipoCatalogo.id).</summary>
    Public Enum enu_subtipocat
        Maquinaria_y_Equipo = 1
    End Enum

    ''' <summary>Traceability movement types (equ_trazabilidad.id_tipoTrazabilidad); 4 is the workshop entry.</summary>
    Public Enum enu_trazabilidad
        tr_contadorManual = 2
    End Enum

    ''' <summary>What a document flow step does with the origin's items; Inhabilitar = the step is not allowed.</summary>
    Public Enum enu_replicarItems
        Inhabilitar = -1
        NoReplicar = 0
        Replicar = 1
    End Enum

    ''' <summary>gen_config keys (only the names are used).</summary>
    Public Enum enu_config
        OTTaxonomiaCatalogoEquipos
        conValidacionNit
    End Enum

    ''' <summary>User preference keys (only the names are used).</summary>
    Public Enum enu_preferencias
        MenuEnHome
    End Enum

    ''' <summary>Field codes of the request form, as listed in the gen_config "CamposSolicitud" value (callers use the same codes under enu_camposSolicitud).</summary>
    Public Enum enu_cam_solicitud
        Zona = 0
        UsuarioAsignado = 1
        MedioSolicitud = 2
        FechaSugerida = 3
        CodigoSolicitud = 4
        Contacto = 5
        Cargo = 6
        Direccion = 7
        Telefono = 8
        Email = 9
        Fax = 10
        DepartamentoSolicitud = 11
        Proveedor = 13
    End Enum

    ''' <summary>The field codes of the request form under their fuller name; every caller uses this one.</summary>
    Public Enum enu_camposSolicitud
        Zona = 0
        UsuarioAsignado = 1
        MedioSolicitud = 2
        FechaSugerida = 3
        CodigoSolicitud = 4
        Contacto = 5
        Cargo = 6
        Direccion = 7
        Telefono = 8
        Email = 9
        Fax = 10
        DepartamentoSolicitud = 11
        Equipo = 12
        Proveedor = 13
    End Enum

End Namespace
