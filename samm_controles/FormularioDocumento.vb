Imports capadatos.Acceso_datos
Imports capadatos.samm_datos
Imports samm_logica

Namespace samm_web

    ''' <summary>
    ''' Base page of the document pages (doc_*.aspx): the document forms reach it through
    ''' CType(Page, FormularioDocumento) for the page's document type, the subtype prefix, the
    ''' user's default subtype and the actions that follow the first insert of a document.
    ''' A document page names its type in its @Page directive (the markup holds no code):
    '''   &lt;%@ Page Language="C#" MasterPageFile="~/Site.master" Inherits="samm_web.FormularioDocumento" tipoDocumento="Solicitud" %&gt;
    ''' (a member name of samm_logica.enu_tipoDocumento, or its number).
    ''' </summary>
    Public Class FormularioDocumento
        Inherits System.Web.UI.Page

        ''' <summary>Document type of the page; set from the @Page directive (tipoDocumento="Solicitud").</summary>
        Public Property tipoDocumento As enu_tipoDocumento

        ''' <summary>
        ''' Writes the prefix of the subtype picked in p_bus_subtipo into p_txt_prefijo.
        ''' p_bln_registroGuardado: the form shows a stored document (or a restored draft), whose own
        ''' prefix, already in the box, stays. p_bln_prefijoEnCliente: the lookup also writes the
        ''' prefix of a subtype the user picks in the browser (without a postback).
        ''' </summary>
        Public Sub s_setPrefijo(ByVal p_bus_subtipo As samm_controles.busquedaAvanzada, ByVal p_txt_prefijo As TextBox, ByVal p_bln_registroGuardado As Boolean, ByVal p_bln_prefijoEnCliente As Boolean)
            If Not (p_bln_registroGuardado AndAlso p_txt_prefijo.Text <> "") Then
                p_txt_prefijo.Text = If(p_bus_subtipo.ValorSeleccionado > 0, New doc_subtipoDocumento(p_bus_subtipo.ValorSeleccionado, -1).a_str_prefijo, "")
            End If
            If p_bln_prefijoEnCliente Then p_bus_subtipo.a_str_clientIDTxtPrefijo = p_txt_prefijo.ClientID
        End Sub

        ''' <summary>
        ''' The user's default subtype for the document type: the subtype saved in the user's
        ''' preference (enu_preferencias.MenuEnHome) when it is an active subtype of that type that
        ''' the user's profile may use; 0 when there is none.
        ''' </summary>
        Public Function f_int_subtipoPredeterminado(ByVal p_enu_tipoDocumento As enu_tipoDocumento) As Integer
            Dim v_int_subtipo As Integer
            If Not Integer.TryParse(web.f_str_leerPreferencia(enu_preferencias.MenuEnHome.ToString), v_int_subtipo) OrElse v_int_subtipo <= 0 Then Return 0
            Dim v_obj As Object = Conexion.f_obj_escalar("select count(*) from doc_subtipoDocumento s where s.id=@p0 and s.id_tipoDocumento=@p1 and s.active=1 " &
                "and exists (select 1 from seg_perfil_subtipoDocumento p where p.id_subtipoDocumento=s.id and p.id_perfil=@p2 and p.active=1)",
                v_int_subtipo, CInt(p_enu_tipoDocumento), CInt(Val(web.f_str_rolActual())))
            If Convert.ToInt32(v_obj) > 0 Then Return v_int_subtipo
            Return 0
        End Function

        ''' <summary>
        ''' Actions after the first insert of a document; the number goes into p_txt_numero.
        ''' "" = done, else the error text.
        ''' </summary>
        Public Function s_accionesAlCrearDocumento(ByVal p_int_idDuplicar As Integer, ByVal p_int_idNuevo As Integer, ByVal p_txt_numero As TextBox) As String
            Dim v_int_numero As Integer
            Dim v_str_error As String = f_str_accionesAlCrearDocumento(p_int_idDuplicar, p_int_idNuevo, v_int_numero)
            If v_int_numero > 0 Then p_txt_numero.Text = CStr(v_int_numero)
            Return v_str_error
        End Function

        ''' <summary>
        ''' Actions after the first insert of a document p_int_idNuevo: gives it the next number of
        ''' its subtype in its company. A document saved with a number keeps it, except a duplicate
        ''' (p_int_idDuplicar &gt; 0): it carries its source's number and takes its own. (The forms
        ''' copy the source's linked rows themselves.) p_int_nuevoNumero returns the number.
        ''' "" = done, else the error text.
        ''' </summary>
        Public Shared Function f_str_accionesAlCrearDocumento(ByVal p_int_idDuplicar As Integer, ByVal p_int_idNuevo As Integer, ByRef p_int_nuevoNumero As Integer) As String
            Try
                Dim v_dtt As DataTable = Conexion.f_dtt_consultar("select documento_numero, id_subtipoDocumento, eid from doc_documento where id=@p0", p_int_idNuevo)
                If v_dtt.Rows.Count = 0 Then Return "No existe el documento " & p_int_idNuevo
                Dim v_drw As DataRow = v_dtt.Rows(0)
                p_int_nuevoNumero = Convert.ToInt32(v_drw("documento_numero"))
                If p_int_nuevoNumero <= 0 OrElse p_int_idDuplicar > 0 Then
                    ' One statement: the number is taken and written at once.
                    Conexion.f_int_ejecutar("update doc_documento d join (select coalesce(max(documento_numero),0)+1 as n from doc_documento " &
                        "where id<>@p0 and id_subtipoDocumento=@p1 and (eid=@p2 or (eid is null and @p2 is null))) m set d.documento_numero=m.n where d.id=@p0",
                        p_int_idNuevo, v_drw("id_subtipoDocumento"), v_drw("eid"))
                    p_int_nuevoNumero = Convert.ToInt32(Conexion.f_obj_escalar("select documento_numero from doc_documento where id=@p0", p_int_idNuevo))
                End If
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
