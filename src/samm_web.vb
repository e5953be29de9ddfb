Namespace Global.samm_web
    ' The signed-in user's data, kept in the session by the sign-in page.
    Public Class web
        Public Shared Function f_str_textoDesdeArchivoRecurso(ByVal p_str_archivo As String, ByVal p_str_clave As String) As String
            Return CStr(HttpContext.GetGlobalResourceObject(p_str_archivo, p_str_clave))
        End Function
        Public Shared Function f_int_usuarioActual() As Integer
            ' The sign-in page stores this value in the session. Before sign-in the entry is
            ' Nothing, and CInt(Nothing) gives 0.
            Return CInt(HttpContext.Current.Session("id_usuario"))
        End Function
        Public Shared Function f_str_rolActual() As String
            Return CStr(HttpContext.Current.Session("rol"))
        End Function
        ''' <summary>
        ''' The result is the session's company whatever p_str_tabla is.
        ''' </summary>
        Public Shared Function f_str_empresaActual(Optional ByVal p_str_tabla As String = "") As String
            Return CStr(HttpContext.Current.Session("eid"))
        End Function
        ' The installation's licence text from appSettings.
        Public Shared Function f_str_licencia(ByVal p_bln_completa As Boolean) As String
            Return ConfigurationManager.AppSettings("licencia")
        End Function
    End Class

    Public Class Aplicacion
        ' The address of this site, ending in "/".
        Public Shared Function f_str_sitioWeb() As String
            Dim req As HttpRequest = HttpContext.Current.Request
            Return req.Url.GetLeftPart(UriPartial.Authority) & VirtualPathUtility.AppendTrailingSlash(req.ApplicationPath)
        End Function
    End Class
End Namespace
