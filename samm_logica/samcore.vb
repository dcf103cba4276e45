Namespace samcore

    ''' <summary>Answers of the samcore services; a text that contains registroExitoso reports success.</summary>
    Public Enum respuesta
        registroExitoso
    End Enum

    ''' <summary>Configuration a document takes from the document it was created from.</summary>
    Public Interface IConfiguracion
        ''' <summary>Configures a rental created from a quotation. "" = done, else the error text.</summary>
        Function f_str_configuracionCOTALQ(ByVal p_int_idAlquiler As Integer, ByVal p_int_idCotizacion As Integer, ByVal p_int_idUsuario As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String) As String
    End Interface

    ''' <summary>Creates the configuration service.</summary>
    Public NotInheritable Class FabricaConfiguracion

        Private Sub New()
        End Sub

        Public Shared Function f_obj_obtenerconfiguracion() As IConfiguracion
            Return New ConfiguracionDocumento()
        End Function

    End Class

    Friend NotInheritable Class ConfiguracionDocumento
        Implements IConfiguracion

        ''' <summary>
        ''' The quotation's equipment (and branch) becomes the equipment of the rental, dispatched
        ''' and due back on the rental's commitment date, with no values or hour meter yet.
        ''' </summary>
        Public Function f_str_configuracionCOTALQ(ByVal p_int_idAlquiler As Integer, ByVal p_int_idCotizacion As Integer, ByVal p_int_idUsuario As Integer, ByVal p_str_empresa As String, ByVal p_str_licencia As String) As String Implements IConfiguracion.f_str_configuracionCOTALQ
            Dim v_obj_cotizacion As New doc_documento_cotizacion(p_int_idCotizacion, p_int_idUsuario)
            If v_obj_cotizacion.a_int_id = 0 Then Return "La cotización " & p_int_idCotizacion & " no existe"
            If v_obj_cotizacion.a_int_id_equipo <= 0 Then Return ""
            Dim v_obj_alquiler As New doc_documento_alquiler(p_int_idAlquiler, p_int_idUsuario)
            Dim v_dtt As New DataTable()
            v_dtt.Columns.Add("id_equipo", GetType(Integer))
            v_dtt.Columns.Add("id_sucursal", GetType(Integer))
            v_dtt.Columns.Add("fechaDespacho", GetType(Date))
            v_dtt.Columns.Add("fechaCompDev", GetType(Date))
            v_dtt.Columns.Add("valor", GetType(Double))
            v_dtt.Columns.Add("valorStandBy", GetType(Double))
            v_dtt.Columns.Add("horometro", GetType(Double))
            v_dtt.Columns.Add("fechaInicioFactura", GetType(Date))
            v_dtt.Columns.Add("ultimaLectura", GetType(Date))
            Dim v_dat As Date = v_obj_alquiler.a_dat_fechaSugerida_fh
            v_dtt.Rows.Add(v_obj_cotizacion.a_int_id_equipo, v_obj_cotizacion.a_int_id_sucursal, v_dat, v_dat, 0.0, 0.0, 0.0, v_dat, v_dat)
            Return samm_logica.doc_Alquiler.f_afiliarEquipo(v_dtt, v_obj_alquiler, p_int_idUsuario, p_str_empresa, p_str_licencia, "0", p_str_empresa, p_int_idUsuario, p_str_licencia)
        End Function

    End Class

    ''' <summary>Branches of third parties.</summary>
    Public Interface Isucursal
        ''' <summary>
        ''' Creates (p_int_id = 0) or updates a branch. The extra values have no column in
        ''' ter_sucursal and are not stored. Returns a text containing respuesta.registroExitoso
        ''' on success, else the error text.
        ''' </summary>
        Function f_str_sucursal(ByVal p_int_id As Integer, ByVal p_int_idSucursalPadre As Integer, ByVal p_int_idTercero As Integer, ByVal p_int_idZona As Integer, ByVal p_int_extra1 As Integer, ByVal p_int_idEstadoTercero As Integer,
                                ByVal p_str_sucursal As String, ByVal p_str_sucursalCodigo As String, ByVal p_str_contacto As String, ByVal p_str_telefono As String, ByVal p_str_fax As String, ByVal p_str_email As String, ByVal p_str_direccion As String,
                                ByVal p_bol_paraSoporte As Boolean, ByVal p_bol_extra1 As Boolean, ByVal p_bol_extra2 As Boolean, ByVal p_int_extra2 As Integer, ByVal p_int_extra3 As Integer) As String
    End Interface

    ''' <summary>Creates the branch service for a user and company.</summary>
    Public NotInheritable Class Fabricasucursal

        Private Sub New()
        End Sub

        Public Shared Function obtenerSucursal(ByVal p_int_idUsuario As Integer, ByVal p_str_empresa As String) As Isucursal
            Return New SucursalTercero(p_str_empresa)
        End Function

    End Class

    Friend NotInheritable Class SucursalTercero
        Implements Isucursal

        Private ReadOnly m_str_empresa As String

        ''' <summary>New branches are stored for the company p_str_empresa.</summary>
        Public Sub New(ByVal p_str_empresa As String)
            m_str_empresa = p_str_empresa
        End Sub

        ''' <summary>
        ''' A new branch gets the recursive code of its place in the third party's tree (parent's
        ''' code plus a two-digit sequence, "01" for the first root branch) and is stamped with the
        ''' third party's licence. An unchosen state (below 0) is stored as 0.
        ''' </summary>
        Public Function f_str_sucursal(ByVal p_int_id As Integer, ByVal p_int_idSucursalPadre As Integer, ByVal p_int_idTercero As Integer, ByVal p_int_idZona As Integer, ByVal p_int_extra1 As Integer, ByVal p_int_idEstadoTercero As Integer,
                                       ByVal p_str_sucursal As String, ByVal p_str_sucursalCodigo As String, ByVal p_str_contacto As String, ByVal p_str_telefono As String, ByVal p_str_fax As String, ByVal p_str_email As String, ByVal p_str_direccion As String,
                                       ByVal p_bol_paraSoporte As Boolean, ByVal p_bol_extra1 As Boolean, ByVal p_bol_extra2 As Boolean, ByVal p_int_extra2 As Integer, ByVal p_int_extra3 As Integer) As String Implements Isucursal.f_str_sucursal
            Try
                Dim v_objV_valores As Object() = {p_str_sucursal, p_str_sucursalCodigo, p_int_idSucursalPadre, p_int_idTercero, p_int_idZona, Math.Max(p_int_idEstadoTercero, 0),
                                                  p_str_contacto, p_str_telefono, p_str_fax, p_str_email, p_str_direccion, p_bol_paraSoporte}
                If p_int_id > 0 Then
                    Conexion.f_int_ejecutar("update ter_sucursal set sucursal=@p0, sucursal_codigo=@p1, id_sucursal=@p2, id_tercero=@p3, id_zona=@p4, id_estadoTercero=@p5, " &
                                            "contacto=@p6, telefono=@p7, fax=@p8, email=@p9, direccion=@p10, parasoporte=@p11 where id=@p12",
                                            v_objV_valores.Concat({CObj(p_int_id)}).ToArray())
                Else
                    Dim v_str_codigoPadre As String = ""
                    If p_int_idSucursalPadre > 0 Then v_str_codigoPadre = Convert.ToString(Conexion.f_obj_escalar("select codigorecursiva from ter_sucursal where id=@p0", p_int_idSucursalPadre))
                    Dim v_int_hermanas As Integer = samm_logica.mod_datos.f_int_valor(Conexion.f_obj_escalar("select count(*) from ter_sucursal where id_tercero=@p0 and id_sucursal=@p1", p_int_idTercero, p_int_idSucursalPadre))
                    Dim v_str_codigo As String = v_str_codigoPadre & (v_int_hermanas + 1).ToString("00", CultureInfo.InvariantCulture)
                    Dim v_obj_uid As Object = Conexion.f_obj_escalar("select uid from ter_tercero where id=@p0", p_int_idTercero)
                    Conexion.f_int_ejecutar("insert into ter_sucursal (sucursal, sucursal_codigo, id_sucursal, id_tercero, id_zona, id_estadoTercero, contacto, telefono, fax, email, direccion, parasoporte, " &
                                            "codigorecursiva, eid, uid, active) values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, 1)",
                                            v_objV_valores.Concat({CObj(v_str_codigo), samm_logica.mod_datos.f_obj_empresa(m_str_empresa), If(TypeOf v_obj_uid Is DBNull OrElse v_obj_uid Is Nothing, "", v_obj_uid)}).ToArray())
                End If
                Return respuesta.registroExitoso.ToString()
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
