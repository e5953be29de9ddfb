Imports samm_web
' Sign-in: keeps the user's id, role and company in the session, then forms authentication lets the user in.
Partial Public Class mob_app_login
    Inherits samm_logica.FormularioMobile
    Protected WithEvents txt_usuario, txt_clave As TextBox
    Protected WithEvents btn_ingresar As Button
    Protected WithEvents lbl_mensaje As Label

    Protected Sub btn_ingresar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ingresar.Click
        Dim dttUsuario As DataTable = capadatos.BaseDatos.f_dtt("select id, rol, eid from seg_usuario where usuario=@p0 and clave=sha2(@p1,256)", txt_usuario.Text, txt_clave.Text)
        If dttUsuario.Rows.Count = 0 Then
            lbl_mensaje.Text = web.f_str_textoDesdeArchivoRecurso("res_mensajes", "claveIncorrecta")
        Else
            Session("id_usuario") = dttUsuario.Rows(0)("id")
            Session("rol") = dttUsuario.Rows(0)("rol")
            Session("eid") = dttUsuario.Rows(0)("eid")
            FormsAuthentication.SetAuthCookie(txt_usuario.Text, False)
            ' Mono's GetRedirectUrl ignores defaultUrl, so the return address is chosen here.
            Response.Redirect(If(Request.QueryString("ReturnUrl"), FormsAuthentication.DefaultUrl))
        End If
    End Sub
End Class
