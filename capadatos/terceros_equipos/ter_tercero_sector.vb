Namespace capadatos.samm_datos

    ''' <summary>Sector of a third party (table ter_tercero_sector).</summary>
    <Serializable>
    Public Class ter_tercero_sector
        Inherits entidad

        Protected Overrides ReadOnly Property f_str_tabla As String
            Get
                Return "ter_tercero_sector"
            End Get
        End Property

        Public Property a_int_id_tercero As Integer
        Public Property a_int_id_sector As Integer

        ''' <summary>A new link for the user.</summary>
        Public Sub New(p_int_idUsuario As Integer)
            MyBase.New(0, p_int_idUsuario)
        End Sub

        ''' <summary>
        ''' Makes the sectors p_intV_sectores the active sectors of third party p_int_idTercero (the
        ''' others are disabled, the missing ones added). "" = done, else the error text.
        ''' </summary>
        Public Function f_str_actualizarXtercero(p_intV_sectores As IEnumerable(Of Integer), p_int_idTercero As Integer, p_str_empresa As String, p_str_licencia As String) As String
            Return f_str_reemplazarEnlaces("ter_tercero_sector", "id_tercero", p_int_idTercero, "id_sector", p_intV_sectores, p_str_empresa, p_str_licencia)
        End Function

        Public Shared Function f_dttter_tercero_sectores(p_str_filtro As String, p_str_orden As String, p_str_campos As String, p_str_empresa As String) As DataTable
            Return f_dtt_vista("ter_tercero_sector", p_str_filtro, p_str_orden, p_str_campos, p_str_empresa)
        End Function

    End Class

End Namespace
