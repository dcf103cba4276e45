Namespace capadatos.samm_datos

    ''' <summary>Contact of a third party (table ter_contacto); id_usuario is their login (0 = none).</summary>
    <Serializable>
    Public Class ter_contacto
        Inherits entidad

        ''' <summary>
        ''' Hands entidad the table name ter_contacto.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "ter_contacto"
            End Get
        End Property

        ''' <summary>
        ''' Name, address, phone, fax, email and position are plain strings and stay Nothing until
        ''' set.
        ''' </summary>
        Public Property a_str_contacto As String
        Public Property a_str_direccion As String
        Public Property a_str_telefono As String
        Public Property a_str_fax As String
        Public Property a_str_email As String
        Public Property a_str_cargo As String

        ''' <summary>
        ''' Id and user go to entidad unchanged.
        ''' </summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub

        ''' <summary>Loads the contact p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            ' Passes user 0 to the two-argument constructor.
            Me.New(p_int_id, 0)
        End Sub

        ''' <summary>
        ''' Shared query over ter_contacto; filter, order, fields and company go unchanged to
        ''' f_dtt_vista.
        ''' </summary>
        Public Shared Function f_dttter_contactos(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("ter_contacto", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
