Imports capadatos
Namespace Global.samm_datos
    Public Class ort_departamentoSolicitud
        Public Shared Function f_dttort_departamentoSolicitudes(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_eid As String) As DataTable
            Return BaseDatos.f_dtt_lista("ort_departamentoSolicitud", p_str_filtro, p_str_orden, p_str_campos, p_str_eid)
        End Function
    End Class

    Public Class ter_contacto
        Public Shared Function f_dttter_contactos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_eid As String) As DataTable
            Return BaseDatos.f_dtt_lista("ter_contacto", p_str_filtro, p_str_orden, p_str_campos, p_str_eid)
        End Function
    End Class

    Public Class ter_tercero
        Inherits Registro
        ''' <summary>
        ''' Registro maps each field to the column named after its first six characters, so
        ''' a_str_contacto reads "contacto" and a_int_id_zona reads "id_zona". A column missing from
        ''' the table, or null in the row, leaves the field at its default.
        ''' </summary>
        Public a_str_contacto, a_str_direccion, a_str_telefono, a_str_email, a_str_fax As String
        Public a_int_id_zona As Integer
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            MyBase.New("ter_tercero", p_int_id, p_int_idUsuario)
        End Sub
        Public Shared Function f_dttter_terceros(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_eid As String) As DataTable
            Return BaseDatos.f_dtt_lista("ter_tercero", p_str_filtro, p_str_orden, p_str_campos, p_str_eid)
        End Function
    End Class

    Public Class ter_sucursal
        Inherits Registro
        ''' <summary>
        ''' These names are used as written after the six-character prefix, so the columns looked up
        ''' are "Direccion", "Email" and "Fax", with those capitals.
        ''' </summary>
        Public a_str_contacto, a_str_Direccion, a_str_telefono, a_str_Email, a_str_Fax As String
        Public a_int_id_zona As Integer
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            MyBase.New("ter_sucursal", p_int_id, p_int_idUsuario)
        End Sub
        Public Shared Function f_dttter_sucursales(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_eid As String) As DataTable
            Return BaseDatos.f_dtt_lista("ter_sucursal", p_str_filtro, p_str_orden, p_str_campos, p_str_eid)
        End Function
    End Class

    Public Class equ_equipo
        Inherits Registro
        ''' <summary>
        ''' A zero a_int_horasRespuestaContrato, which includes an absent or null column, makes
        ''' Documento.f_dat_fechaLimite keep the priority's hours, since it takes this value only
        ''' when it is above 0 and the contract is in force.
        ''' </summary>
        Public a_int_id_tercero, a_int_id_zona, a_int_id_catalogo_equipo, a_int_horasRespuestaContrato As Integer
        Public a_str_nombreContacto, a_str_ubicacion, a_str_telefonoContacto, a_str_garantiaCancelada As String
        ''' <summary>
        ''' The "_ff" suffix is part of the column name ("vencimientoContrato_ff"). A null date
        ''' stays at Date's default, 1 January 0001, so Equipo.f_bln_enContrato treats that
        ''' equipment as out of contract.
        ''' </summary>
        Public a_dat_vencimientoGarantiaDistribuidor_ff, a_dat_vencimientoContrato_ff As Date
        ''' <summary>
        ''' Equipo.f_bln_enGarantiaDistribuidor compares this reading with the catalogue's
        ''' a_int_garantiaHoras, and does so only when the catalogue's a_bol_manejaHorometro is set.
        ''' </summary>
        Public a_dbl_horometroActual As Double
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            MyBase.New("equ_equipo", p_int_id, p_int_idUsuario)
        End Sub
        Public Shared Function f_dttequ_equipos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_eid As String) As DataTable
            Return BaseDatos.f_dtt_lista("equ_equipo", p_str_filtro, p_str_orden, p_str_campos, p_str_eid)
        End Function
    End Class

    Public Class cat_catalogo_equipo
        Inherits Registro
        ''' <summary>
        ''' The prefix "a_bol_" is six characters, so this reads the column "manejaHorometro". When
        ''' it is False, the hour reading plays no part in the warranty.
        ''' </summary>
        Public a_bol_manejaHorometro As Boolean
        Public a_int_garantiaHoras As Integer
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            MyBase.New("cat_catalogo_equipo", p_int_id, p_int_idUsuario)
        End Sub
    End Class

    Public Class doc_prioridadDocumento
        Inherits Registro
        ''' <summary>
        ''' Documento.f_dat_fechaLimite adds these hours to the request date, unless the equipment's
        ''' contract supplies its own hours.
        ''' </summary>
        Public a_int_horasRespuesta As Integer
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            MyBase.New("doc_prioridadDocumento", p_int_id, p_int_idUsuario)
        End Sub
        Public Shared Function f_dttdoc_prioridadDocumentos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_eid As String) As DataTable
            Return BaseDatos.f_dtt_lista("doc_prioridadDocumento", p_str_filtro, p_str_orden, p_str_campos, p_str_eid)
        End Function
    End Class

    Public Class doc_subtipoDocumento
        Inherits Registro
        ''' <summary>
        ''' The subtype's prefix. Requests are numbered separately for each prefix within a company.
        ''' </summary>
        Public a_str_prefijo As String
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            MyBase.New("doc_subtipoDocumento", p_int_id, p_int_idUsuario)
        End Sub
        Public Shared Function f_dttdoc_subtipoDocumentos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_eid As String) As DataTable
            Return BaseDatos.f_dtt_lista("doc_subtipoDocumento", p_str_filtro, p_str_orden, p_str_campos, p_str_eid)
        End Function
    End Class

    Public Class gui_textoDefecto
        Inherits Registro
        Public a_str_Texto As String
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            MyBase.New("gui_textoDefecto", p_int_id, p_int_idUsuario)
        End Sub
        Public Shared Function f_dttgui_textoDefectos(ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_eid As String) As DataTable
            Return BaseDatos.f_dtt_lista("gui_textoDefecto", p_str_filtro, p_str_orden, p_str_campos, p_str_eid)
        End Function
    End Class

    Public Class seg_usuario
        Inherits Registro
        ''' <summary>
        ''' Only the name and e-mail are loaded; other columns of seg_usuario have no field here.
        ''' </summary>
        Public a_str_nombre, a_str_email As String
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            MyBase.New("seg_usuario", p_int_id, p_int_idUsuario)
        End Sub
    End Class

    ' Documents of every kind share the table doc_documento.
    Public Class doc_documento
        Inherits Registro
        ''' <summary>
        ''' Correo.f_str_enviarCorreoCambioEstado sends to a_str_email and builds the subject from
        ''' the prefix, the number and the state name, which it looks up by
        ''' a_int_id_estadoTipoDocumento.
        ''' </summary>
        Public a_str_prefijo, a_str_email As String
        Public a_int_documento_numero, a_int_id_estadoTipoDocumento As Integer
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            MyBase.New("doc_documento", p_int_id, p_int_idUsuario)
        End Sub
    End Class

    ''' <summary>
    ''' GetFields() on this type also returns doc_documento's public fields. Loading and s_insertar
    ''' therefore cover both classes' a_ fields, all in the table doc_documento.
    ''' </summary>
    Public Class doc_documento_solicitud
        Inherits doc_documento
        Public a_int_id_departamentoSolicitud, a_int_id_medioSolicitud, a_int_id_equipo, a_int_id_sucursal, a_int_id_zona As Integer
        Public a_int_id_subtipoDocumento, a_int_id_tercero_cliente, a_int_id_prioridadDocumento, a_int_id_usuario As Integer
        Public a_dat_fecha_fh, a_dat_fechaLimite_fh, a_dat_fechaSugerida_fh As Date
        Public a_str_documento_solicitud, a_str_motivoServicio, a_str_solicitante, a_str_direccion, a_str_telefono, a_str_fax, a_str_eid, a_str_uid As String
        Public Sub New(ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            ' The table name comes from doc_documento. Because Registro reflects on Me.GetType(),
            ' a load through this constructor also fills the request's own fields.
            MyBase.New(p_int_id, p_int_idUsuario)
        End Sub
        ' Stores the request for the company and the user it was made for, with a new uid and the
        ' next number of its prefix in the company. "" on success, else the message.
        Public Function f_strInsertar(ByVal p_str_licencia As String, ByVal p_str_eid As String, ByVal p_obj_transaccion As Object, ByVal p_str_origen As String) As String
            ' The steps run in this order for a reason. eid has to be set before the number query,
            ' which filters on it, and the number has to be found before s_insertar so that it
            ' gets stored. For prefix "REC" in company "E1" with a maximum of 41, the new number
            ' is 42; a prefix with no rows gets coalesce(null,0)+1 = 1.
            Try
                a_str_eid = p_str_eid
                ' The user passed to the constructor becomes the row's id_usuario.
                a_int_id_usuario = a_int_usuario
                ' A fresh GUID for each insert. The notification mail links to the request through
                ' this uid.
                a_str_uid = Guid.NewGuid().ToString()
                a_int_documento_numero = CInt(BaseDatos.f_obj_escalar("select coalesce(max(documento_numero),0)+1 from doc_documento where prefijo=@p0 and eid=@p1", a_str_prefijo, a_str_eid))
                s_insertar()
                Return ""
            Catch ex As Exception
                ' Any exception from the number query or the insert is returned as its message
                ' instead of being thrown. Callers tell success from failure by comparing the
                ' result with "".
                Return ex.Message
            End Try
        End Function
        ''' <summary>
        ''' Holds the uid set by f_strInsertar, or the one loaded from the row when the object was
        ''' built from an existing id.
        ''' </summary>
        Public Function f_str_getUid() As String
            Return a_str_uid
        End Function
    End Class
End Namespace
