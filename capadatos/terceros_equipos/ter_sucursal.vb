Namespace capadatos.samm_datos

    ''' <summary>
    ''' Branch of a third party (table ter_sucursal), a tree: codigorecursiva is the parent's code
    ''' followed by the branch's own, so a branch and those under it share its prefix.
    ''' </summary>
    <Serializable>
    Public Class ter_sucursal
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "ter_sucursal"
            End Get
        End Property

        Public Property a_int_id_tercero As Integer
        Public Property a_str_codigorecursiva As String
        ''' <summary>1 = active; above 1 = blocked.</summary>
        Public Property a_int_id_estadoTercero As Integer
        Public Property a_int_id_zona As Integer
        Public Property a_str_contacto As String
        Public Property a_str_email As String
        Public Property a_str_fax As String
        Public Property a_str_direccion As String
        Public Property a_str_telefono As String

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

        ''' <summary>Loads the branch p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            Me.New(p_int_id, 0)
        End Sub

        Public Shared Function f_dttter_sucursales(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("ter_sucursal", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
