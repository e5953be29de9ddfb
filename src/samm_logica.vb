Imports capadatos
Namespace Global.samm_logica
    Public Class FormularioMobile
        Inherits System.Web.UI.Page
    End Class

    Public Class Seguridad
        Private a_dtt_permisos As DataTable
        ' Loads the object/action pairs the role may use.
        Public Sub s_setPermisos(ByVal p_str_rol As String)
            a_dtt_permisos = BaseDatos.f_dtt("select objeto, accion from seg_permiso where rol=@p0", p_str_rol)
        End Sub
        Public Function f_bln_tienePermiso(ByVal p_str_objeto As String, ByVal p_str_accion As String) As Boolean
            For Each drw As DataRow In a_dtt_permisos.Rows
                If drw("objeto") = p_str_objeto AndAlso drw("accion") = p_str_accion Then Return True
            Next
            Return False
        End Function
    End Class

    Public Class Documento
        ' The priority's response time from the date. Equipment in contract that has a response time
        ' of its own is answered within that time instead.
        Public Shared Function f_dat_fechaLimite(ByVal p_int_id_prioridad As Integer, ByVal p_dat_fecha As Date, ByVal p_obj_equipo As samm_datos.equ_equipo) As Date
            Dim intHoras As Integer = New samm_datos.doc_prioridadDocumento(p_int_id_prioridad, -1).a_int_horasRespuesta
            If Equipo.f_bln_enContrato(p_obj_equipo) AndAlso p_obj_equipo.a_int_horasRespuestaContrato > 0 Then
                intHoras = p_obj_equipo.a_int_horasRespuestaContrato
            End If
            Return p_dat_fecha.AddHours(intHoras)
        End Function
        ' The state marked initial for the document type of the subtype, 0 when there is none.
        Public Shared Function f_int_estadoInicial(ByVal p_int_id_subtipo As Integer, ByVal p_str_eid As String) As Integer
            Return CInt(BaseDatos.f_obj_escalar("select e.id from doc_estadoTipoDocumento e join doc_subtipoDocumento s on s.id_tipoDocumento=e.id_tipoDocumento where s.id=@p0 and e.eid=@p1 and e.inicial=1", p_int_id_subtipo, p_str_eid))
        End Function
        ' The ids of the document type's subtypes, as a list for "id in(...)"; "0" when there are none.
        Public Shared Function f_str_subtiposValidos(ByVal p_int_id_tipoDocumento As Integer) As String
            Return CStr(BaseDatos.f_obj_escalar("select coalesce(group_concat(id),'0') from doc_subtipoDocumento where id_tipoDocumento=@p0", p_int_id_tipoDocumento))
        End Function
    End Class

    Public Class Equipo
        Public Shared Function f_bln_enContrato(ByVal p_obj_equipo As samm_datos.equ_equipo) As Boolean
            Return p_obj_equipo.a_dat_vencimientoContrato_ff >= Today
        End Function
        ' In warranty until the date, unless it was cancelled ("S") or, where the catalogue keeps an
        ' hour meter, the equipment has run more hours than the warranty covers.
        Public Shared Function f_bln_enGarantiaDistribuidor(ByVal p_dat_vencimiento As Date, ByVal p_bln_manejaHorometro As Boolean, ByVal p_dbl_horometroActual As Double, ByVal p_int_garantiaHoras As Integer, ByVal p_str_garantiaCancelada As String) As Boolean
            Return p_str_garantiaCancelada <> "S" AndAlso p_dat_vencimiento >= Today AndAlso Not (p_bln_manejaHorometro AndAlso p_dbl_horometroActual > p_int_garantiaHoras)
        End Function
    End Class
End Namespace

Namespace Global.samm_logica.samm_notificacion
    Public Class Correo
        Private a_str_sitioWeb As String
        Public Sub New(ByVal p_str_sitioWeb As String, ByVal p_str_eid As String)
            a_str_sitioWeb = p_str_sitioWeb
        End Sub
        ' Mails the document's prefix, number and state, with its link, to the document's e-mail
        ' through the SMTP server of Web.config. "" on success, else the message.
        Public Function f_str_enviarCorreoCambioEstado(ByVal p_obj_documento As samm_datos.doc_documento, ByVal p_str_eid As String, ByVal p_str_uid As String, ByVal p_int_idUsuario As Integer, ByVal p_obj_1 As Object, ByVal p_obj_2 As Object, ByVal p_obj_3 As Object, ByVal p_str_4 As String) As String
            Try
                Dim strEstado As String = CStr(BaseDatos.f_obj_escalar("select estadoTipoDocumento from doc_estadoTipoDocumento where id=@p0", p_obj_documento.a_int_id_estadoTipoDocumento))
                Using msg As New MailMessage()
                    msg.To.Add(p_obj_documento.a_str_email)
                    msg.Subject = p_obj_documento.a_str_prefijo & " - " & p_obj_documento.a_int_documento_numero & ": " & strEstado
                    msg.Body = a_str_sitioWeb & "documento.aspx?uid=" & p_str_uid
                    Call New SmtpClient().Send(msg)
                End Using
                Return ""
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function
    End Class
End Namespace
