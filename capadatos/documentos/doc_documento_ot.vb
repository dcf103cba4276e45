Namespace capadatos.samm_datos

    ''' <summary>Work order (document type 2): doc_documento plus table doc_documento.ot.</summary>
    <Serializable>
    Public Class doc_documento_ot
        Inherits doc_documento

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_documento.ot"
            End Get
        End Property

        <Columna("documento.ot")>
        Public Property a_str_documento_ot As String
        ''' <summary>The equipment worked on (0 = a work order without equipment).</summary>
        Public Property a_int_id_equipo As Integer
        ''' <summary>The equipment is repaired in the workshop.</summary>
        Public Property a_bol_enTaller As Boolean
        Public Property a_int_id_sucursal As Integer
        Public Property a_int_id_zona As Integer
        Public Property a_str_telefono As String
        Public Property a_str_direccionUbicacion As String
        Public Property a_str_contacto As String
        Public Property a_str_email As String
        Public Property a_str_fax As String

        ''' <summary>id &gt; 0 loads the work order; 0 gives a new one.</summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario, 2)
        End Sub

        ''' <summary>Loads the work order p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            Me.New(p_int_id, 0)
        End Sub

    End Class

End Namespace
