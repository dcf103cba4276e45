Namespace capadatos.samm_datos

    ''' <summary>Configuration values per company and module (table gen_config: modulo, config, valor, descripcion).</summary>
    <Serializable>
    Public Class gen_config
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name gen_config.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "gen_config"
            End Get
        End Property

        ''' <summary>
        ''' A shared query, so callers need no instance; the filter, order, field list and company
        ''' pass unchanged to the inherited f_dtt_vista, with the name fixed to gen_config.
        ''' </summary>
        Public Shared Function f_dttgen_configes(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("gen_config", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
