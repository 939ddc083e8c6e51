Imports System.Data.Common
Imports System.Reflection

Namespace Global.capadatos.samm_datos
    ''' <summary>
    ''' Base de los registros: carga, inserta y actualiza por id la fila de cada una de sus tablas.
    ''' Cada columna se lee y se escribe en la propiedad a_&lt;tipo&gt;_&lt;columna&gt;; las columnas
    ''' sin propiedad quedan como están en la base de datos.
    ''' </summary>
    Public MustInherit Class Registro
        Protected ReadOnly m_int_usuario As Integer

        Public Property a_int_id As Integer
        Public Property a_int_id_usuario_creo As Integer
        Public Property a_int_id_empresa As Integer

        ''' <summary>Tablas del registro: la primera da el id, las demás lo repiten.</summary>
        Private ReadOnly m_arr_tablas As String()

        Protected Sub New(ByVal p_int_usuario As Integer, ByVal ParamArray p_arr_tablas As String())
            m_int_usuario = p_int_usuario
            m_arr_tablas = p_arr_tablas
        End Sub

        ''' <summary>Carga la fila p_int_id de cada tabla.</summary>
        Protected Sub s_cargar(ByVal p_int_id As Integer)
            For Each l_str_tabla As String In m_arr_tablas
                Dim l_dtt As DataTable = Idae.f_dtt_consultar("select * from " & l_str_tabla & " where id=@p0", Nothing, p_int_id)
                If l_dtt.Rows.Count > 0 Then
                    For Each l_dtc As DataColumn In l_dtt.Columns
                        Dim l_pro As PropertyInfo = f_pro_propiedad(l_dtc.ColumnName)
                        If l_pro IsNot Nothing AndAlso Not IsDBNull(l_dtt.Rows(0)(l_dtc)) Then
                            l_pro.SetValue(Me, Convert.ChangeType(l_dtt.Rows(0)(l_dtc), l_pro.PropertyType, Globalization.CultureInfo.InvariantCulture))
                        End If
                    Next
                End If
            Next
        End Sub

        Private Function f_pro_propiedad(ByVal p_str_columna As String) As PropertyInfo
            For Each l_pro As PropertyInfo In Me.GetType().GetProperties()
                If l_pro.Name.StartsWith("a_") AndAlso String.Equals(l_pro.Name.Substring(l_pro.Name.IndexOf("_", 2) + 1), p_str_columna, StringComparison.OrdinalIgnoreCase) Then
                    Return l_pro
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>Columnas de la tabla que tienen propiedad con valor, y esos valores.</summary>
        Private Sub s_columnas(ByVal p_str_tabla As String, ByVal p_bln_conId As Boolean, ByVal p_lst_columnas As List(Of String), ByVal p_lst_valores As List(Of Object))
            For Each l_dtc As DataColumn In Idae.f_dtt_consultar("select * from " & p_str_tabla & " where 1=0", Nothing).Columns
                Dim l_pro As PropertyInfo = f_pro_propiedad(l_dtc.ColumnName)
                If l_pro IsNot Nothing AndAlso l_pro.GetValue(Me) IsNot Nothing AndAlso (p_bln_conId Or l_pro.Name <> "a_int_id") Then
                    p_lst_columnas.Add(l_dtc.ColumnName)
                    p_lst_valores.Add(l_pro.GetValue(Me))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Inserta el registro con el usuario que lo crea y la empresa, y deja su id en a_int_id.
        ''' </summary>
        Public Function f_strInsertar(ByVal p_str_licencia As String, ByVal p_str_empresa As String, ByVal p_obj_transaccion As DbTransaction) As String
            a_int_id_usuario_creo = m_int_usuario
            a_int_id_empresa = CInt(p_str_empresa)
            For l_int_tabla As Integer = 0 To m_arr_tablas.Length - 1
                Dim l_lst_columnas As New List(Of String)
                Dim l_lst_valores As New List(Of Object)
                s_columnas(m_arr_tablas(l_int_tabla), l_int_tabla > 0, l_lst_columnas, l_lst_valores)
                Dim l_str_sql As String = "insert into " & m_arr_tablas(l_int_tabla) & " (" & String.Join(",", l_lst_columnas) & ") values (" & String.Join(",", l_lst_columnas.Select(Function(c, i) "@p" & i)) & ")"
                If l_int_tabla = 0 Then
                    a_int_id = CInt(Idae.f_obj_ejecutar(l_str_sql & ";select last_insert_rowid()", p_obj_transaccion, l_lst_valores.ToArray()))
                Else
                    Idae.f_obj_ejecutar(l_str_sql, p_obj_transaccion, l_lst_valores.ToArray())
                End If
            Next
            Return ""
        End Function

        ''' <summary>Guarda los valores del registro en sus tablas.</summary>
        Public Function f_strActualizar(ByVal p_obj_transaccion As DbTransaction) As String
            For Each l_str_tabla As String In m_arr_tablas
                Dim l_lst_columnas As New List(Of String)
                Dim l_lst_valores As New List(Of Object)
                s_columnas(l_str_tabla, False, l_lst_columnas, l_lst_valores)
                l_lst_valores.Add(a_int_id)
                Idae.f_obj_ejecutar("update " & l_str_tabla & " set " & String.Join(",", l_lst_columnas.Select(Function(c, i) c & "=@p" & i)) & " where id=@p" & l_lst_columnas.Count, p_obj_transaccion, l_lst_valores.ToArray())
            Next
            Return ""
        End Function
    End Class
End Namespace
