Namespace samm_logica

    ''' <summary>Taxonomy classification of records.</summary>
    Public Class Taxonomia

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Stores the taxonomy selection of a record (tax_taxonomiaRegistro): any earlier one is
        ''' disabled and the new one, when not empty, is added. "" = done, else the error text.
        ''' </summary>
        Public Function f_str_guardarTaxonomia(ByVal p_str_seleccion As String, ByVal p_str_tabla As String, ByVal p_int_idRegistro As Integer, ByVal p_int_idUsuario As Integer, ByVal p_str_licencia As String, ByVal p_str_empresa As String) As String
            Try
                Conexion.f_int_ejecutar("update tax_taxonomiaRegistro set active=0 where active=1 and tabla=@p0 and id_registro=@p1", p_str_tabla, p_int_idRegistro)
                If If(p_str_seleccion, "").Trim() <> "" Then
                    Conexion.f_int_ejecutar("insert into tax_taxonomiaRegistro (tabla, id_registro, taxonomia, eid, uid, active) values (@p0, @p1, @p2, @p3, @p4, 1)",
                                            p_str_tabla, p_int_idRegistro, p_str_seleccion.Trim(), f_obj_empresa(p_str_empresa), If(p_str_licencia, ""))
                End If
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
