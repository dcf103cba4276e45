Namespace capadatos.samm_datos

    ''' <summary>Help entry, a tree under id_ayuda (table gui_ayuda).</summary>
    <Serializable>
    Public Class gui_ayuda
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name gui_ayuda.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "gui_ayuda"
            End Get
        End Property

        Public Property a_str_ayuda As String
        Public Property a_str_ayuda_codigo As String
        ''' <summary>
        ''' Points to the parent entry in this same table, so a root entry carries no parent.
        ''' </summary>
        Public Property a_int_id_ayuda As Integer
        ''' <summary>
        ''' The attribute names gui_ayuda itself and its column ayuda, so the parent's text comes
        ''' from the same table as the entry.
        ''' </summary>
        <Auxiliar("gui_ayuda", "ayuda", "a_int_id_ayuda")>
        Public Property a_str_ayuda_aux As String

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
