Namespace capadatos.samm_datos

    ''' <summary>User (table seg_usuario), with its profile and job position.</summary>
    <Serializable>
    Public Class seg_usuario
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name seg_usuario.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "seg_usuario"
            End Get
        End Property

        Public Property a_str_usuario As String
        Public Property a_str_nombre As String
        Public Property a_str_email As String
        ''' <summary>
        ''' Ids of the user's seg_perfil and seg_cargo rows; unlike gas_gasto, no Auxiliar text
        ''' field is declared for them.
        ''' </summary>
        Public Property a_int_id_perfil As Integer
        Public Property a_int_id_cargo As Integer
        ''' <summary>
        ''' Starts as False when a user is built without setting it.
        ''' </summary>
        Public Property a_bol_habilitado As Boolean

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

        ''' <summary>
        ''' Shared query over seg_usuario; the four arguments go unchanged to f_dtt_vista.
        ''' </summary>
        Public Shared Function f_dttseg_usuarios(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("seg_usuario", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
