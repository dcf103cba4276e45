Namespace capadatos.samm_datos

    ''' <summary>Catalogue family, a tree under id_familia (table gen_familia).</summary>
    <Serializable>
    Public Class gen_familia
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name gen_familia.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "gen_familia"
            End Get
        End Property

        ''' <summary>
        ''' Needs no instance; forwards the filter, order, field list and company, in that order, to
        ''' the inherited f_dtt_vista along with the fixed name gen_familia.
        ''' </summary>
        Public Shared Function f_dttgen_familias(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("gen_familia", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
