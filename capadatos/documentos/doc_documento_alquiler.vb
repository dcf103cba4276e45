Namespace capadatos.samm_datos

    ''' <summary>
    ''' Rental (document type 9): doc_documento plus table doc_documento.alquiler; its equipment
    ''' is in equ_detalleAlquiler.
    ''' </summary>
    <Serializable>
    Public Class doc_documento_alquiler
        Inherits doc_documento

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "doc_documento.alquiler"
            End Get
        End Property

        <Columna("documento.alquiler")>
        Public Property a_str_documento_alquiler As String
        ''' <summary>The work order whose equipment was linked to the rental.</summary>
        <Columna("id_documento.ot")>
        Public Property a_int_id_documento_ot As Integer
        ''' <summary>Billed by month in arrears.</summary>
        Public Property a_bol_mesVencido As Boolean
        Public Property a_dat_fechaFin_ff As Date
        Public Property a_str_observaciones As String
        ''' <summary>The rental's subtype returns the equipment.</summary>
        Public Property a_bol_ejecutaDevolucion As Boolean

        ''' <summary>id &gt; 0 loads the rental; 0 gives a new one.</summary>
        Public Sub New(p_int_id As Integer, p_int_idUsuario As Integer)
            MyBase.New(p_int_id, p_int_idUsuario, 9)
        End Sub

        ''' <summary>Loads the rental p_int_id.</summary>
        Public Sub New(p_int_id As Integer)
            Me.New(p_int_id, 0)
        End Sub

        Public Shared Function f_dttdoc_documento_alquileres(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("doc_documento.alquiler", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
