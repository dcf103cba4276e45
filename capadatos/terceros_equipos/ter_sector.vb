Namespace capadatos.samm_datos

    ''' <summary>Business sector (table ter_sector).</summary>
    <Serializable>
    Public Class ter_sector
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name ter_sector.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "ter_sector"
            End Get
        End Property

        Public Property a_str_sector As String
        Public Property a_str_sector_codigo As String

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
