Namespace capadatos.samm_datos

    ''' <summary>User profile (table seg_perfil).</summary>
    <Serializable>
    Public Class seg_perfil
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name seg_perfil.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "seg_perfil"
            End Get
        End Property

        Public Property a_str_perfil As String
        Public Property a_str_perfil_codigo As String
        Public Property a_str_descripcion As String
        ''' <summary>
        ''' Three separate flags, each False by default; the class does not make client and supplier
        ''' exclusive.
        ''' </summary>
        Public Property a_bol_mostrarBotones As Boolean
        Public Property a_bol_paraCliente As Boolean
        Public Property a_bol_paraProveedor As Boolean

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
