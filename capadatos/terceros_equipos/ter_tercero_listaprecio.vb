Namespace capadatos.samm_datos

    ''' <summary>Price list of a third party (table ter_tercero_listaPrecio).</summary>
    <Serializable>
    Public Class ter_tercero_listaprecio
        Inherits entidad

        ''' <summary>
        ''' Overrides f_str_tabla so the inherited entidad members that read it work on the
        ''' third-party price list table.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "ter_tercero_listaPrecio"
            End Get
        End Property

        Public Shared Function f_dttter_tercero_listaprecios(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("ter_tercero_listaPrecio", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
