Namespace capadatos.samm_datos

    ''' <summary>Licence sold to a third party (table lic_licencia).</summary>
    <Serializable>
    Public Class lic_licencia
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name lic_licencia.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "lic_licencia"
            End Get
        End Property

        Public Property a_str_licencia As String
        Public Property a_str_licencia_codigo As String
        Public Property a_str_serial As String
        Public Property a_str_clave As String
        ''' <summary>
        ''' This class sets no order between the start and end dates; each keeps the Date default
        ''' until assigned.
        ''' </summary>
        Public Property a_dat_fechaInicio_ff As Date
        Public Property a_dat_fechaFin_ff As Date
        Public Property a_int_id_tercero As Integer
        ''' <summary>
        ''' The third party's text is named as ter_tercero.tercero, keyed through a_int_id_tercero.
        ''' </summary>
        <Auxiliar("ter_tercero", "tercero", "a_int_id_tercero")>
        Public Property a_str_tercero_aux As String
        Public Property a_int_id_catalogo As Integer
        ''' <summary>
        ''' Every other Auxiliar field in these files names a description column; this one names the
        ''' code column catalogo_codigo of cat_catalogo instead.
        ''' </summary>
        <Auxiliar("cat_catalogo", "catalogo_codigo", "a_int_id_catalogo")>
        Public Property a_str_catalogo_aux As String

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

    End Class

End Namespace
