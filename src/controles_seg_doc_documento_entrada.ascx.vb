Option Strict On
#Region "Directivas"
Imports System
Imports System.Data.SqlClient
Imports capadatos.samm_datos
Imports System.Data
Imports System.Web
Imports samm_web
Imports samm_logica

#End Region


Partial Public Class controles_seg_doc_documento_entrada
    Inherits samm_web.formularioASCX


    ''' <summary>
    ''' Returns the message from registering the movement.
    ''' </summary>
    Function f_str_generarTrazabilidad(p_int_idOT As Integer, p_int_idDocentrada As Integer) As String


        Dim _dttDatos As DataTable
        Dim _int_idEqu As Integer = 0
        Dim _str_msg As String = ""
        'Se crea objeto trazabilidad 
        Dim _trz As New capadatos.samm_datos.equ_trazabilidad(web.f_int_usuarioActual())
        Dim _ot As New capadatos.samm_datos.doc_documento_ot(p_int_idOT, -1)

        'Se busca el equipo del OT
        Dim _equ As New capadatos.samm_datos.equ_equipo(_ot.a_int_id_equipo, web.f_int_usuarioActual)


        Dim _subtipoDocto As New capadatos.samm_datos.doc_subtipoDocumento(14, web.f_int_usuarioActual)

        Dim _docEntrada As New capadatos.samm_datos.doc_documento_entrada(p_int_idDocentrada, -1)

        'Se carga la empresa propia
        _dttDatos = capadatos.samm_datos.ter_tercero.f_dttter_terceros(" active=1 and id>0 and  esempresapropia=1", "", "", "")


        'Si recibe un equipo por parametro
        If Request.QueryString("equ") IsNot Nothing AndAlso Request.QueryString("equ") <> "" Then
            ' A non-empty "equ" query value replaces the work order's equipment, so the hour meter
            ' and owner below come from that equipment; a non-numeric value makes CInt throw.
            _int_idEqu = CInt(Request.QueryString("equ"))
            _equ = New capadatos.samm_datos.equ_equipo(_int_idEqu, web.f_int_usuarioActual)
        End If


        With _trz
            .a_bol_esSoporte = False

            .a_dat_fecha_ff = _docEntrada.a_dat_fecha_fh

            .a_dbl_horometro = _equ.a_dbl_horometroActual
            .a_int_id_equipo = _equ.a_int_id

            'Se toman datos de la empresa propia
            If _dttDatos.Rows.Count > 0 Then

                ' Only the first active in-house company is used; when none exists, the equipment
                ' keeps its current company.
                .a_int_id_tercero = CInt(_dttDatos.Rows(0).Item("id"))
                _equ.a_int_id_tercero = .a_int_id_tercero
            End If

            ' The same table is reused for the first active support branch, with the same no-row
            ' behaviour.
            _dttDatos = ter_sucursal.f_dttter_sucursales(" active=1 and id>0 and parasoporte=1", "", "", "")
            If _dttDatos.Rows.Count > 0 Then

                .a_int_id_sucursal = CInt(_dttDatos.Rows(0).Item("id"))
                _equ.a_int_id_sucursal = .a_int_id_sucursal
            End If

            .a_str_trazabilidad = _subtipoDocto.a_str_subtipoDocumento
            .a_int_id_documento = p_int_idDocentrada
            .a_int_id_tipoTrazabilidad = 4

        End With

        ' The equipment is saved with its new company and branch before the movement is
        ' registered, and its return value is not checked.
        _equ.f_strActualizar(Nothing)

        _str_msg = Equipo.f_str_regMovimiento(_trz, _equ, web.f_str_licencia(True), web.f_str_empresaActual("equ_equipo"))


        Return _str_msg

    End Function
 
End Class
