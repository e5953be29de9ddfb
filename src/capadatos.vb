Namespace Global.capadatos
    ' Connection and query code shared by the data classes. Values go as parameters @p0, @p1, ...
    Public Class BaseDatos
        Private Shared Function f_cmd_comando(ByVal p_str_sql As String, ByVal p_arr_valores() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(p_str_sql, New MySqlConnection(ConfigurationManager.ConnectionStrings("datos").ConnectionString))
            For i As Integer = 0 To p_arr_valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, p_arr_valores(i))
            Next
            cmd.Connection.Open()
            Return cmd
        End Function
        Public Shared Function f_dtt(ByVal p_str_sql As String, ByVal ParamArray p_arr_valores() As Object) As DataTable
            Dim dtt As New DataTable()
            Using cmd As MySqlCommand = f_cmd_comando(p_str_sql, p_arr_valores), cnn As MySqlConnection = cmd.Connection
                dtt.Load(cmd.ExecuteReader())
            End Using
            Return dtt
        End Function
        Public Shared Function f_obj_escalar(ByVal p_str_sql As String, ByVal ParamArray p_arr_valores() As Object) As Object
            Using cmd As MySqlCommand = f_cmd_comando(p_str_sql, p_arr_valores), cnn As MySqlConnection = cmd.Connection
                Return cmd.ExecuteScalar()
            End Using
        End Function
        ' The shared list of a table: the company's rows that pass the filter, with the given fields and order.
        Public Shared Function f_dtt_lista(ByVal p_str_tabla As String, ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_eid As String) As DataTable
            Return f_dtt("select " & p_str_campos & " from " & p_str_tabla & " where eid=@p0" & IIf(p_str_filtro <> "", " and (" & p_str_filtro & ")", "") & IIf(p_str_orden <> "", " order by " & p_str_orden, ""), p_str_eid)
        End Function
    End Class

    ' One row of a table. Each public member a_xxx_name holds the column "name" (the prefix gives its type).
    Public MustInherit Class Registro
        Public a_int_id As Integer
        Protected a_str_tabla As String
        Protected a_int_usuario As Integer
        ' Id 0 (or an id that is not there) leaves an empty object with a_int_id 0.
        Protected Sub New(ByVal p_str_tabla As String, ByVal p_int_id As Integer, ByVal p_int_idUsuario As Integer)
            a_str_tabla = p_str_tabla
            a_int_usuario = p_int_idUsuario
            If p_int_id = 0 Then Return
            Dim dtt As DataTable = BaseDatos.f_dtt("select * from " & a_str_tabla & " where id=@p0", p_int_id)
            If dtt.Rows.Count = 0 Then Return
            For Each fld As Reflection.FieldInfo In Me.GetType().GetFields()
                Dim strColumna As String = fld.Name.Substring(6)
                If fld.Name.StartsWith("a_") AndAlso dtt.Columns.Contains(strColumna) AndAlso Not IsDBNull(dtt.Rows(0)(strColumna)) Then
                    fld.SetValue(Me, Convert.ChangeType(dtt.Rows(0)(strColumna), fld.FieldType))
                End If
            Next
        End Sub
        ' Inserts every a_ member but the id, and sets a_int_id to the new row's id.
        Protected Sub s_insertar()
            Dim lstCampos As New List(Of String), lstValores As New List(Of Object)
            For Each fld As Reflection.FieldInfo In Me.GetType().GetFields()
                If fld.Name.StartsWith("a_") AndAlso fld.Name <> "a_int_id" Then
                    lstCampos.Add(fld.Name.Substring(6))
                    lstValores.Add(fld.GetValue(Me))
                End If
            Next
            Dim strParametros As String = String.Join(",", Enumerable.Range(0, lstCampos.Count).Select(Function(i) "@p" & i))
            a_int_id = CInt(BaseDatos.f_obj_escalar("insert into " & a_str_tabla & " (" & String.Join(",", lstCampos) & ") values (" & strParametros & "); select last_insert_id()", lstValores.ToArray()))
        End Sub
    End Class
End Namespace
