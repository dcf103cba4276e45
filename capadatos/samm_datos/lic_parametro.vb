Namespace capadatos.samm_datos

    ''' <summary>Licence parameter (table lic_parametro).</summary>
    <Serializable>
    Public Class lic_parametro
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name lic_parametro.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "lic_parametro"
            End Get
        End Property

        ''' <summary>
        ''' Name, code and description are plain strings and stay Nothing until set.
        ''' </summary>
        Public Property a_str_parametro As String
        Public Property a_str_parametro_codigo As String
        Public Property a_str_descripcion As String

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
