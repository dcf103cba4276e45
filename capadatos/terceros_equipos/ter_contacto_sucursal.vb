Namespace capadatos.samm_datos

    ''' <summary>Branch a contact attends (table ter_contacto_sucursal).</summary>
    <Serializable>
    Public Class ter_contacto_sucursal
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name ter_contacto_sucursal.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "ter_contacto_sucursal"
            End Get
        End Property

        ''' <summary>
        ''' The class declares no properties of its own; its rows are reached through this shared
        ''' query, which hands filter, order, fields and company to f_dtt_vista.
        ''' </summary>
        Public Shared Function f_dttter_contacto_sucursales(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("ter_contacto_sucursal", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
