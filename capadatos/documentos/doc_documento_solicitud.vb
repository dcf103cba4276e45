Namespace capadatos.samm_datos

    ''' <summary>Service request (document type 1): doc_documento plus table doc_documento.solicitud.</summary>
    <Serializable>
    Public Class doc_documento_solicitud
        Inherits doc_documento

        ''' <summary>
        ''' The request's own columns live in this table, sharing the id of its doc_documento row.
        ''' </summary>
        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_documento.solicitud"
            End Get
        End Property

        ''' <summary>
        ''' The column name contains a dot, which a property name cannot, so the attribute gives it
        ''' explicitly.
        ''' </summary>
        <Columna("documento.solicitud")>
        Public Property a_str_documento_solicitud As String
        Public Property a_int_id_departamentoSolicitud As Integer
        ''' <summary>
        ''' Each _aux property shows text for the id property just above it; the attribute names the
        ''' lookup table, its text column and that id property, for example
        ''' ort_departamentoSolicitud.departamentoSolicitud for a_int_id_departamentoSolicitud.
        ''' </summary>
        <Auxiliar("ort_departamentoSolicitud", "departamentoSolicitud", "a_int_id_departamentoSolicitud")>
        Public Property a_str_departamentoSolicitud_aux As String
        Public Property a_int_id_medioSolicitud As Integer
        <Auxiliar("ort_medioSolicitud", "medioSolicitud", "a_int_id_medioSolicitud")>
        Public Property a_str_medioSolicitud_aux As String
        Public Property a_int_id_equipo As Integer
        ''' <summary>
        ''' Same pairing: the equipment text comes from equ_equipo.equipo, keyed by a_int_id_equipo.
        ''' </summary>
        <Auxiliar("equ_equipo", "equipo", "a_int_id_equipo")>
        Public Property a_str_equipo_aux As String
        Public Property a_int_id_sucursal As Integer
        <Auxiliar("ter_sucursal", "sucursal", "a_int_id_sucursal")>
        Public Property a_str_sucursal_aux As String
        Public Property a_int_id_zona As Integer
        <Auxiliar("gen_zona", "zona", "a_int_id_zona")>
        Public Property a_str_zona_aux As String
        Public Property a_str_email As String
        Public Property a_str_fax As String
        Public Property a_str_telefono As String
        Public Property a_str_solicitante As String
        Public Property a_str_motivoServicio As String
        Public Property a_str_cargo As String
        Public Property a_str_direccion As String
        Public Property a_bol_solucionTelefonica As Boolean

        ''' <summary>id &gt; 0 loads the request; 0 gives a new one.</summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            ' Type 1 goes into a_int_id_tipodocumento only when a_int_id is 0 after the base load;
            ' a stored request keeps the type it was saved with.
            MyBase.New(p_int_id, p_int_idUsuario, 1)
        End Sub

        ''' <summary>Loads the request p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            ' Delegates with user 0, so the same rule applies: a new request gets type 1, and a
            ' loaded one keeps its own type.
            Me.New(p_int_id, 0)
        End Sub

    End Class

End Namespace
