' Backs a mobile page that creates a service request for a client, branch and optional piece of
' equipment. On first load, Page_Load fills every dropdown and checks the user's create
' permission. After that, the dropdown change events and the search button reload only the lists
' that depend on the changed choice. Client and equipment lists are cut down to the clients linked
' to the user through active contact rows, but only when the user has any contact rows.
' btnCrear_Click reads the selections, takes the contact data from the equipment, branch, client
' or user, inserts the request and sends the notification. It then shows the new number and
' follow-up links.
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports capadatos
Imports samm_web
Imports samm_logica
Partial Class mob_app_nuevaSol
    Inherits samm_logica.FormularioMobile

    ''' <summary>
    ''' All lists are filled only on the first request. Postbacks rely on the dropdowns keeping
    ''' their items and selections between requests, so event handlers reload only what their change
    ''' affects.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not IsPostBack Then
            ' Clients are loaded first: this also loads the first client's branches
            ' and equipment, and the controls set up below then act on those lists.
            s_cargarCliente("")
            Me.s_inicializarControles()
            s_cargarSubtipos()
            s_cargarPrioridad()
            s_cargarDepartamento()
            s_cargarMotivos()
            vsm_sol.HeaderText = web.f_str_textoDesdeArchivoRecurso("res_mensajes", "camposObligatorios")
            btnCrear.Enabled = True
            ' The create button stays enabled but is hidden when the current role lacks the create
            ' permission on requests, so such users can fill in the form but not submit it.
            Dim objSegUsuario As New samm_logica.Seguridad()
            objSegUsuario.s_setPermisos(web.f_str_rolActual())
            btnCrear.Visible = objSegUsuario.f_bln_tienePermiso("doc_documento_solicitud", "crear")
        End If
    End Sub
    ''' <summary>
    ''' Sets the captions from the mobile label resource file. Field labels get a trailing colon
    ''' appended; link texts do not.
    ''' </summary>
    Public Sub s_inicializarControles()
        lbl_cliente.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "ter_tercero_tercero_cliente") + ":"
        lbl_sucursal.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "ter_sucursal_sucursal") + ":"
        lbl_equipo.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "equ_equipo_equipo") + ":"
        lbl_subtipo.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "doc_subtipodocumento_subtipodocumento") + ":"
        lbl_prioridad.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "doc_documento_id_prioridaddocumento") + ":"
        lbl_depto.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "doc_documento_ot_id_departamentosolicitud") + ":"
        lbl_motivo.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "doc_documento_ot_motivoservicio") + ":"
        lbl_observaciones.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "observaciones") + ":"

        hpl_menu.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_menu")
        hyp_nuevaSOL.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_nuevaSol")
        hyp_imprimir.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_imprimir")
        hyp_nuevaOT.Text = web.f_str_textoDesdeArchivoRecurso("res_etiquetas_mobile", "lnk_crearOT")

        Me.drpEquipo.SelectedValue = 0
    End Sub
    ''' <summary>
    ''' Lists only departments flagged to receive requests, valued by id.
    ''' </summary>
    Public Sub s_cargarDepartamento()
        With drpDepartamento
            .DataSource = samm_datos.ort_departamentoSolicitud.f_dttort_departamentoSolicitudes("recibeSolicitudes=1", "", "id,departamentosolicitud", web.f_str_empresaActual("ort_departamentoSolicitud"))
            .DataValueField = "id"
            .DataTextField = "departamentoSolicitud"
            .DataBind()
        End With
    End Sub
    ''' <summary>
    ''' Fills the client list, sorted by name, from one of four filters. Users with no contact rows
    ''' see every client. Users with contact rows see only clients that have an active contact row
    ''' for them. A non-empty search adds a name match with single quotes doubled, so "O'Hara"
    ''' becomes "tercero like '%O''Hara%'".
    ''' </summary>
    Public Sub s_cargarCliente(ByVal p_str_filtro As String)
        Dim dttContactosXUsuario As DataTable
        dttContactosXUsuario = f_dtt_contactosXUsuario(web.f_int_usuarioActual(), web.f_str_empresaActual("ter_contacto"))
        If dttContactosXUsuario.Rows.Count = 0 Then
            With drpCliente
                If p_str_filtro = "" Then
                    .DataSource = samm_datos.ter_tercero.f_dttter_terceros("esCliente=1", "tercero", "id,tercero", web.f_str_empresaActual("ter_tercero"))
                Else
                    .DataSource = samm_datos.ter_tercero.f_dttter_terceros("esCliente=1 and tercero like '%" + Replace(p_str_filtro, "'", "''") + "%'", "tercero", "id,tercero", web.f_str_empresaActual("ter_tercero"))
                End If
                .DataValueField = "id"
                .DataTextField = "tercero"
                .DataBind()
            End With
        Else
            With drpCliente
                If p_str_filtro = "" Then
                    .DataSource = samm_datos.ter_tercero.f_dttter_terceros("esCliente=1 and id in (select id_tercero from ter_contacto where ter_contacto.active=1 and id_usuario=" + CStr(web.f_int_usuarioActual()) + ")", "tercero", "id,tercero", web.f_str_empresaActual("ter_tercero"))
                Else
                    .DataSource = samm_datos.ter_tercero.f_dttter_terceros("esCliente=1 and id in (select id_tercero from ter_contacto where ter_contacto.active=1 and id_usuario=" + CStr(web.f_int_usuarioActual()) + ") and tercero like '%" + Replace(p_str_filtro, "'", "''") + "%'", "tercero", "id,tercero", web.f_str_empresaActual("ter_tercero"))
                End If
                .DataValueField = "id"
                .DataTextField = "tercero"
                .DataBind()
            End With
        End If
        ' The first client starts selected, and picking it again fires no SelectedIndexChanged, so
        ' its branches and equipment are loaded here. With no clients, they are left as they are.
        If drpCliente.Items.Count > 0 Then
            Me.s_seleccionarCliente()
        End If
    End Sub
    ''' <summary>
    ''' Reloads the dependent lists in order: branches first, because the equipment list reads the
    ''' branch just selected.
    ''' </summary>
    Public Sub s_seleccionarCliente()
        Me.s_cargarSucursal()
        Me.s_cargarEquipo("")
    End Sub

    ''' <summary>
    ''' Lists the branches of the selected client, sorted by name. After binding, the first branch
    ''' is the selected one, which s_cargarEquipo then uses.
    ''' </summary>
    Public Sub s_cargarSucursal()
        With drpSucursal
            .DataSource = samm_datos.ter_sucursal.f_dttter_sucursales("id_tercero=" + Me.drpCliente.SelectedValue, "sucursal", "id,sucursal", web.f_str_empresaActual("ter_sucursal"))
            .DataValueField = "id"
            .DataTextField = "sucursal"
            .DataBind()
        End With
    End Sub
    ''' <summary>
    ''' The list always ends with a "-seleccione-" entry with an empty value at the top. Callers
    ''' turn that empty value into 0.
    ''' </summary>
    Public Sub s_cargarEquipo(ByVal p_str_filtro As String)
        With drpEquipo
            ' With no search text, only the selected branch's equipment is listed. Search text
            ' lists matching equipment of the company in any branch, of the clients the user may see.
            If p_str_filtro = "" Then
                ' When no branch is selected the filter becomes "id_sucursal=0", and the list
                ' holds only the placeholder.
                .DataSource = samm_datos.equ_equipo.f_dttequ_equipos("id_sucursal=" + CStr(IIf(Me.drpSucursal.SelectedValue <> "", Me.drpSucursal.SelectedValue, 0)), "equipo", "id,equipo", web.f_str_empresaActual("equ_equipo"))
            Else
                .DataSource = f_dtt_equiposXCMM(p_str_filtro, web.f_str_empresaActual("equ_equipo"))
            End If
            .DataValueField = "id"
            .DataTextField = "equipo"
            .DataBind()
            ' The placeholder is inserted after DataBind; binding again would clear it.
            .Items.Insert(0, New ListItem("-seleccione-", ""))
        End With
    End Sub
    ''' <summary>
    ''' Lists the priorities for document type 1. The column prioridadDocumento_codigo is fetched
    ''' only so that the default priority can be found below.
    ''' </summary>
    Public Sub s_cargarPrioridad()
        'Carga los ítems del combo
        With drpPrioridad
            .DataSource = samm_datos.doc_prioridadDocumento.f_dttdoc_prioridadDocumentos("id_tipodocumento=1", "", "id,prioridadDocumento,prioridadDocumento_codigo", web.f_str_empresaActual("doc_prioridadDocumento"))
            .DataValueField = "id"
            .DataTextField = "prioridadDocumento"
            .DataBind()
            'Selecciona por defecto la prioridad "ALTA"
            Dim dvPrioridades As DataView = New DataView(CType(.DataSource, DataTable))
            dvPrioridades.RowFilter = "prioridadDocumento_codigo='ALTA'"
            If dvPrioridades.ToTable.Rows.Count > 0 Then
                drpPrioridad.SelectedValue = CStr(dvPrioridades.ToTable.Rows(0).Item("id"))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Picking a client discards any equipment list built by search and shows the first branch's
    ''' equipment.
    ''' </summary>
    Protected Sub drpCliente_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpCliente.SelectedIndexChanged
        Me.s_cargarSucursal()
        Me.s_cargarEquipo("")
    End Sub

    ''' <summary>
    ''' Only the equipment list depends on the branch.
    ''' </summary>
    Protected Sub drpSucursal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpSucursal.SelectedIndexChanged
        Me.s_cargarEquipo("")
    End Sub

    ''' <summary>
    ''' The placeholder has an empty value and is skipped. Any other choice replaces the whole
    ''' reason text with the chosen default text, overwriting whatever the user typed.
    ''' </summary>
    Protected Sub drpMotivoServicio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles drpMotivoServicio.SelectedIndexChanged
        If drpMotivoServicio.SelectedValue <> "" Then
            Dim objTextoDefecto As New samm_datos.gui_textoDefecto(CInt(Me.drpMotivoServicio.SelectedValue), -1)
            txtMotivo.Text = objTextoDefecto.a_str_Texto
        End If
    End Sub
    ''' <summary>
    ''' Lists the default texts for the field coded txt_notas. When there are none, the label and
    ''' the list are hidden, and the placeholder is added only when there are items.
    ''' </summary>
    Public Sub s_cargarMotivos()
        With Me.drpMotivoServicio
            .DataSource = samm_datos.gui_textoDefecto.f_dttgui_textoDefectos("gui_campoTexto_campoTexto_codigo='txt_notas'", "", "id,textoDefecto", web.f_str_empresaActual("gui_textoDefecto"))
            .DataValueField = "id"
            .DataTextField = "textoDefecto"
            .DataBind()
            If (.Items.Count = 0) Then
                Me.lbl_motivo.Visible = False
                .Visible = False
            Else
                Me.lbl_motivo.Visible = True
                .Visible = True
                .Items.Insert(0, New ListItem("-seleccione-", ""))
            End If
        End With
    End Sub
    ''' <summary>
    ''' Any exception thrown while building, saving or notifying is caught, and its message is shown
    ''' in lbl_mensaje.
    ''' </summary>
    Protected Sub btnCrear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCrear.Click
        Try
            ' The notifier is built from the site address and the scheduling company context
            ' before anything is saved.
            Dim objCorreo As New samm_logica.samm_notificacion.Correo(Aplicacion.f_str_sitioWeb, web.f_str_empresaActual("ort_programacion"))
            Dim objsolicitud As New samm_datos.doc_documento_solicitud(0, web.f_int_usuarioActual())
            ' The "-seleccione-" entry yields id 0. Later code treats an equipment or branch with
            ' a_int_id of 0 as not chosen.
            Dim objEquipo As New samm_datos.equ_equipo( _
                                       CInt(IIf(drpEquipo.SelectedValue <> "", Me.drpEquipo.SelectedValue, 0)), -1)
            Dim strMensaje As String
            Dim objSucursal As New samm_datos.ter_sucursal(CInt(IIf(drpSucursal.SelectedValue <> "", Me.drpSucursal.SelectedValue, 0)), -1)
            Dim objTercero As New samm_datos.ter_tercero(CInt(Me.drpCliente.SelectedValue), -1)

            strMensaje = ""
            objsolicitud.a_int_id_departamentoSolicitud = CInt(Me.drpDepartamento.SelectedValue)
            objsolicitud.a_int_id_medioSolicitud = 3
            objsolicitud.a_int_id_equipo = objEquipo.a_int_id
            objsolicitud.a_int_id_sucursal = CInt(IIf(drpSucursal.SelectedValue <> "", drpSucursal.SelectedValue, 0))
            objsolicitud.a_dat_fecha_fh = Now
            ' The deadline depends on the chosen priority, the current time and the equipment. The
            ' suggested date is simply set equal to it.
            objsolicitud.a_dat_fechaLimite_fh = samm_logica.Documento.f_dat_fechaLimite(CInt(Me.drpPrioridad.SelectedValue), Now, objEquipo)
            objsolicitud.a_dat_fechaSugerida_fh = objsolicitud.a_dat_fechaLimite_fh
            ' The same reason text fills both the request text and the service reason.
            objsolicitud.a_str_documento_solicitud = Me.txtMotivo.Text
            objsolicitud.a_str_motivoServicio = Me.txtMotivo.Text
            ' Contact data comes from the equipment when one is chosen, otherwise from the branch,
            ' otherwise from the client. With equipment, only email and fax still come from the
            ' branch, or from the client when there is no branch.
            If objEquipo.a_int_id <> 0 Then
                objsolicitud.a_int_id_zona = objEquipo.a_int_id_zona
                objsolicitud.a_str_solicitante = objEquipo.a_str_nombreContacto
                objsolicitud.a_str_direccion = objEquipo.a_str_ubicacion
                objsolicitud.a_str_telefono = objEquipo.a_str_telefonoContacto
                If objSucursal.a_int_id <> 0 Then
                    objsolicitud.a_str_email = objSucursal.a_str_Email
                    objsolicitud.a_str_fax = objSucursal.a_str_Fax
                Else
                    objsolicitud.a_str_email = objTercero.a_str_email
                    objsolicitud.a_str_fax = objTercero.a_str_fax
                End If
            Else
                If objSucursal.a_int_id <> 0 Then
                    objsolicitud.a_int_id_zona = objSucursal.a_int_id_zona
                    objsolicitud.a_str_solicitante = objSucursal.a_str_contacto
                    objsolicitud.a_str_direccion = objSucursal.a_str_Direccion
                    objsolicitud.a_str_telefono = objSucursal.a_str_telefono
                    objsolicitud.a_str_email = objSucursal.a_str_Email
                    objsolicitud.a_str_fax = objSucursal.a_str_Fax
                Else
                    objsolicitud.a_int_id_zona = objTercero.a_int_id_zona
                    objsolicitud.a_str_solicitante = objTercero.a_str_contacto
                    objsolicitud.a_str_direccion = objTercero.a_str_direccion
                    objsolicitud.a_str_telefono = objTercero.a_str_telefono
                    objsolicitud.a_str_email = objTercero.a_str_email
                    objsolicitud.a_str_fax = objTercero.a_str_fax
                End If
            End If
            ' If no contact name was found, the current user becomes the requester. Their email
            ' also replaces any email taken above.
            If objsolicitud.a_str_solicitante = "" Then
                Dim objUsuario As New samm_datos.seg_usuario(web.f_int_usuarioActual(), -1)
                objsolicitud.a_str_solicitante = objUsuario.a_str_nombre
                objsolicitud.a_str_email = objUsuario.a_str_email
            End If
            objsolicitud.a_int_id_subtipoDocumento = CInt(Me.drpSubtipo.SelectedValue)
            objsolicitud.a_int_id_tercero_cliente = CInt(Me.drpCliente.SelectedValue)
            objsolicitud.a_int_id_prioridadDocumento = CInt(Me.drpPrioridad.SelectedValue)
            ' The prefix is read from the chosen subtype, and the initial state comes from that
            ' subtype as well.
            objsolicitud.a_str_prefijo = New samm_datos.doc_subtipoDocumento(CInt(Me.drpSubtipo.SelectedValue), -1).a_str_prefijo
            objsolicitud.a_int_id_estadoTipoDocumento = samm_logica.Documento.f_int_estadoInicial(objsolicitud.a_int_id_subtipoDocumento, web.f_str_empresaActual("doc_estadotipodocumento"))
            ' The insert returns an error text, and an empty string means success. The
            ' notification follows the same rule, so a failed email leaves the request saved but
            ' shows the error and none of the links.
            strMensaje = objsolicitud.f_strInsertar(web.f_str_licencia(True), web.f_str_empresaActual(), Nothing, "")
            If strMensaje = "" Then
                strMensaje = objCorreo.f_str_enviarCorreoCambioEstado(New samm_datos.doc_documento(objsolicitud.a_int_id, web.f_int_usuarioActual()), web.f_str_empresaActual(), objsolicitud.f_str_getUid(), web.f_int_usuarioActual(), Nothing, Nothing, Nothing, "")
                If strMensaje = "" Then
                    ' The request is read back by id to get the number assigned on insert, which
                    ' the in-memory object does not carry. The label then shows it as prefix, " -
                    ' ", number.
                    objsolicitud = New samm_datos.doc_documento_solicitud(objsolicitud.a_int_id, -1)
                    lbl_nuevaSOL.Text = objsolicitud.a_str_prefijo + " - " + CStr(objsolicitud.a_int_documento_numero)
                    hyp_imprimir.Visible = True
                    hyp_imprimir.NavigateUrl = "../../forms/rep/exportarReporte.aspx?r=2&acep=1&t=doc_documento_solicitud&key=rfi&id=" + CStr(objsolicitud.a_int_id) + "&exportPDF=1"
                    hyp_nuevaOT.Visible = True
                    hyp_nuevaOT.NavigateUrl = "OT.aspx?sol=" + CStr(objsolicitud.a_int_id)
                    hyp_nuevaSOL.Visible = True
                    ' Disabling the button keeps this page from posting the same request again;
                    ' the new-request link starts a fresh form.
                    btnCrear.Enabled = False
                Else
                    lbl_mensaje.Text = strMensaje
                End If
            Else
                lbl_mensaje.Text = strMensaje
            End If
        Catch ex As Exception
            lbl_mensaje.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The radio value chooses the target: "0" searches clients and "1" searches equipment. Any
    ''' other value does nothing.
    ''' </summary>
    Protected Sub btn_buscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_buscar.Click
        If rbl_buscar.SelectedValue = "0" Then
            Me.s_filtrarCliente(txt_buscar.Text)
        End If
        If rbl_buscar.SelectedValue = "1" Then
            Me.s_filtrarEquipo(txt_buscar.Text)
        End If
    End Sub
    Private Sub s_filtrarCliente(ByVal p_str_texto As String)
        Me.s_cargarCliente(p_str_texto)
    End Sub
    ''' <summary>
    ''' Searching equipment ignores the selected client and branch and does not change the client
    ''' list.
    ''' </summary>
    Private Sub s_filtrarEquipo(ByVal p_str_texto As String)
        Me.s_cargarEquipo(p_str_texto)
    End Sub
    ''' <summary>
    ''' Matches equipment by name anywhere in the company, sorted by name, with single quotes
    ''' doubled as in the client search.
    ''' </summary>
    Private Function f_dtt_equiposXCMM(ByVal p_str_texto As String, ByVal p_str_eid As String) As DataTable
        Dim strFiltro As String = "equipo like '%" + Replace(p_str_texto, "'", "''") + "%'"
        ' As in the client list, a user with contact rows sees only the clients where the contact is active.
        If f_dtt_contactosXUsuario(web.f_int_usuarioActual(), web.f_str_empresaActual("ter_contacto")).Rows.Count > 0 Then
            strFiltro += " and id_tercero in (select id_tercero from ter_contacto where ter_contacto.active=1 and id_usuario=" + CStr(web.f_int_usuarioActual()) + ")"
        End If
        Return samm_datos.equ_equipo.f_dttequ_equipos(strFiltro, "equipo", "id,equipo", p_str_eid)
    End Function

    ''' <summary>
    ''' The placeholder maps to 0, which s_seleccionarEquipo ignores.
    ''' </summary>
    Protected Sub drpEquipo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles drpEquipo.SelectedIndexChanged
        Me.s_seleccionarEquipo(CInt(IIf(drpEquipo.SelectedValue <> "", Me.drpEquipo.SelectedValue, 0)))
    End Sub
    ''' <summary>
    ''' Picking equipment narrows the client list to that equipment's owner alone and reloads that
    ''' client's branches. The equipment list is not reloaded, so the chosen item stays selected.
    ''' Searching clients again, even with empty text, brings back the full client list.
    ''' </summary>
    Private Sub s_seleccionarEquipo(ByVal p_int_id As Integer)
        If p_int_id > 0 Then
            Dim objEquipo As New samm_datos.equ_equipo(p_int_id, -1)
            Me.s_cargarClienteXid(objEquipo.a_int_id_tercero)
            Me.s_cargarSucursal()
            Me.s_mostrarImagenEquipo(objEquipo)
        End If
    End Sub
    ''' <summary>
    ''' Replaces the client list with the single client of the given id. Unlike s_cargarCliente, it
    ''' applies no contact restriction and loads no dependent lists.
    ''' </summary>
    Public Sub s_cargarClienteXid(ByVal p_int_id As Integer)
        With drpCliente
            .DataSource = samm_datos.ter_tercero.f_dttter_terceros("id=" + CStr(p_int_id), "tercero", "id,tercero", web.f_str_empresaActual("ter_tercero"))
            .DataValueField = "id"
            .DataTextField = "tercero"
            .DataBind()
        End With
    End Sub
    ''' <summary>
    ''' Callers only test whether the user has any contact rows at all. The active flag is not
    ''' checked here, unlike in the filters built from the result.
    ''' </summary>
    Private Function f_dtt_contactosXUsuario(ByVal p_int_idUsuario As Integer, ByVal p_str_eid As String) As DataTable

        ' Only id_tercero is fetched, since the callers just count the rows.
        Return samm_datos.ter_contacto.f_dttter_contactos("id_usuario=" + CStr(p_int_idUsuario), "", "id_tercero", p_str_eid)
    End Function
    ''' <summary>
    ''' Shows the contract icon when the equipment is in a contract. The warranty icon depends on
    ''' the distributor warranty expiry, and, through the catalog entry, on whether an hour meter is
    ''' used, the current reading, the warranty hours and the cancelled-warranty field.
    ''' </summary>
    Private Sub s_mostrarImagenEquipo(ByRef p_obj_equipo As samm_datos.equ_equipo)
        Dim objCatalogo As New samm_datos.cat_catalogo_equipo(p_obj_equipo.a_int_id_catalogo_equipo, -1)
        Me.img_contrato.Visible = samm_logica.Equipo.f_bln_enContrato(p_obj_equipo)

        'img_garantia
        Me.img_garantia.Visible = samm_logica.Equipo.f_bln_enGarantiaDistribuidor(p_obj_equipo.a_dat_vencimientoGarantiaDistribuidor_ff, objCatalogo.a_bol_manejaHorometro, p_obj_equipo.a_dbl_horometroActual, objCatalogo.a_int_garantiaHoras, p_obj_equipo.a_str_garantiaCancelada)
    End Sub
    ''' <summary>
    ''' Offers only the subtypes whose ids f_str_subtiposValidos returns for 1, sorted by name. That
    ''' result is placed inside "id in(...)", so it must be a comma-separated id list, and an empty
    ''' result would leave the clause malformed.
    ''' </summary>
    Private Sub s_cargarSubtipos()
        'Carga los ítems del combo
        With drpSubtipo
            .DataSource = samm_datos.doc_subtipoDocumento.f_dttdoc_subtipoDocumentos("id in(" + samm_logica.Documento.f_str_subtiposValidos(1) + ")", "subtipoDocumento", "id,subtipoDocumento", web.f_str_empresaActual("doc_subtipodocumento"))
            .DataValueField = "id"
            .DataTextField = "subtipoDocumento"
            .DataBind()
        End With

    End Sub
End Class
