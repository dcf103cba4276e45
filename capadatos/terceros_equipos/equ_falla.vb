Namespace capadatos.samm_datos

    ''' <summary>Failure (id_tipoFalla 1) or cause (2) of equipment (table equ_falla), a tree under id_falla.</summary>
    <Serializable>
    Public Class equ_falla
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name equ_falla.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "equ_falla"
            End Get
        End Property

        Public Property a_str_falla As String
        Public Property a_str_falla_codigo As String
        Public Property a_str_procedimiento As String
        ''' <summary>
        ''' Parent failure in this same table, which forms the tree.
        ''' </summary>
        Public Property a_int_id_falla As Integer
        ''' <summary>
        ''' The property accepts any Integer and starts at 0, which is neither of the two types.
        ''' </summary>
        Public Property a_int_id_tipoFalla As Integer

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
