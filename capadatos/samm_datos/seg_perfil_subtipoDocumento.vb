Namespace capadatos.samm_datos

    ''' <summary>Link of a profile with a document subtype it may use (table seg_perfil_subtipoDocumento).</summary>
    <Serializable>
    Public Class seg_perfil_subtipoDocumento
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name seg_perfil_subtipoDocumento.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "seg_perfil_subtipoDocumento"
            End Get
        End Property

        ''' <summary>
        ''' The two ids pair one seg_perfil with one document subtype; the class keeps no uniqueness
        ''' of the pair.
        ''' </summary>
        Public Property a_int_id_perfil As Integer
        Public Property a_int_id_subtipoDocumento As Integer

        ''' <summary>A new (blank) link for the user.</summary>
        Public Sub New(p_int_idUsuario As Integer)
            ' Equivalent to New(0, p_int_idUsuario).
            MyBase.New(0, p_int_idUsuario)
        End Sub

        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

        ''' <summary>Stores a_bol_active on the row. "" = done, else the error text.</summary>
        Public Function f_strActivar(Optional p_trn As System.Data.Common.DbTransaction = Nothing) As String
            ' Copied into locals before the lambda is built, so the statement uses the flag and id
            ' as they stood when f_strActivar was called, not as the properties read when the
            ' lambda runs.
            Dim v_bol_active As Boolean = a_bol_active
            Dim v_int_id As Integer = a_int_id
            Return f_str_enTransaccion(p_trn,
                Sub(v_con As MySqlConnection, v_trn As MySqlTransaction)
                    ' Only the active column changes. The arguments follow the placeholder order,
                    ' the flag for @p0 and the id for @p1, so rows are matched by id equal to
                    ' a_int_id.
                    Conexion.f_int_ejecutar(v_con, v_trn, "update seg_perfil_subtipoDocumento set active=@p0 where id=@p1", v_bol_active, v_int_id)
                End Sub)
        End Function

        ''' <summary>
        ''' Shared, so no instance is needed; filter, order, fields and company go unchanged to
        ''' f_dtt_vista with the fixed name.
        ''' </summary>
        Public Shared Function f_dttseg_perfil_subtipoDocumentos(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("seg_perfil_subtipoDocumento", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
