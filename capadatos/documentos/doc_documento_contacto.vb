Namespace capadatos.samm_datos

    ''' <summary>Contact (ter_contacto) linked to a document (table doc_documento_contacto).</summary>
    <Serializable>
    Public Class doc_documento_contacto
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_documento_contacto"
            End Get
        End Property

        Public Property a_int_id_documento As Integer
        Public Property a_int_id_contacto As Integer

        ''' <summary>A new link for the user.</summary>
        Public Sub New(p_int_idUsuario As Integer)
            MyBase.New(0, p_int_idUsuario)
        End Sub

        ''' <summary>
        ''' Makes the contacts p_intV_contactos the active contacts of document p_int_idDocumento
        ''' (the others are disabled, the missing ones added). "" = done, else the error text.
        ''' </summary>
        Public Function f_str_actualizarXdocumento(p_intV_contactos As IEnumerable(Of Integer), p_int_idDocumento As Integer, p_str_empresa As String, p_str_licencia As String) As String
            Return f_str_reemplazarEnlaces("doc_documento_contacto", "id_documento", p_int_idDocumento, "id_contacto", p_intV_contactos, p_str_empresa, p_str_licencia)
        End Function

        Public Shared Function f_dttdoc_documento_contactos(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("doc_documento_contacto", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
