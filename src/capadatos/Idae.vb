Imports System.Configuration
Imports System.Data.Common

Namespace Global.capadatos.samm_datos
    ''' <summary>
    ''' Acceso a la base de datos de la cadena de conexión "samm" de Web.config, por el proveedor
    ''' que ella nombra. Los valores van como parámetros @p0, @p1, ...
    ''' </summary>
    Public Module Idae
        Private ReadOnly Property m_obj_cadena As ConnectionStringSettings
            Get
                Return ConfigurationManager.ConnectionStrings("samm")
            End Get
        End Property

        Private Function f_cmd_comando(ByVal p_str_sql As String, ByVal p_obj_transaccion As DbTransaction, ByVal p_arr_valores As Object()) As DbCommand
            Dim l_obj_conexion As DbConnection
            If p_obj_transaccion Is Nothing Then
                l_obj_conexion = DbProviderFactories.GetFactory(m_obj_cadena.ProviderName).CreateConnection()
                l_obj_conexion.ConnectionString = m_obj_cadena.ConnectionString
                l_obj_conexion.Open()
            Else
                l_obj_conexion = p_obj_transaccion.Connection
            End If
            Dim l_cmd As DbCommand = l_obj_conexion.CreateCommand()
            l_cmd.CommandText = p_str_sql
            l_cmd.Transaction = p_obj_transaccion
            For l_int_i As Integer = 0 To p_arr_valores.Length - 1
                Dim l_par As DbParameter = l_cmd.CreateParameter()
                l_par.ParameterName = "@p" & l_int_i
                l_par.Value = If(p_arr_valores(l_int_i), DBNull.Value)
                l_cmd.Parameters.Add(l_par)
            Next
            Return l_cmd
        End Function

        Private Sub s_cerrar(ByVal p_cmd As DbCommand, ByVal p_obj_transaccion As DbTransaction)
            If p_obj_transaccion Is Nothing Then p_cmd.Connection.Dispose()
            p_cmd.Dispose()
        End Sub

        ''' <summary>Filas de una consulta.</summary>
        Public Function f_dtt_consultar(ByVal p_str_sql As String, ByVal p_obj_transaccion As DbTransaction, ByVal ParamArray p_arr_valores As Object()) As DataTable
            Dim l_cmd As DbCommand = f_cmd_comando(p_str_sql, p_obj_transaccion, p_arr_valores)
            Try
                Dim l_dad As DbDataAdapter = DbProviderFactories.GetFactory(m_obj_cadena.ProviderName).CreateDataAdapter()
                l_dad.SelectCommand = l_cmd
                Dim l_dtt As New DataTable()
                l_dad.Fill(l_dtt)
                Return l_dtt
            Finally
                s_cerrar(l_cmd, p_obj_transaccion)
            End Try
        End Function

        ''' <summary>Ejecuta una instrucción; devuelve la primera columna de la primera fila, si la hay.</summary>
        Public Function f_obj_ejecutar(ByVal p_str_sql As String, ByVal p_obj_transaccion As DbTransaction, ByVal ParamArray p_arr_valores As Object()) As Object
            Dim l_cmd As DbCommand = f_cmd_comando(p_str_sql, p_obj_transaccion, p_arr_valores)
            Try
                Return l_cmd.ExecuteScalar()
            Finally
                s_cerrar(l_cmd, p_obj_transaccion)
            End Try
        End Function

        ''' <summary>
        ''' Lista de la vista view_&lt;tabla&gt;: los campos pedidos de las filas de la empresa que
        ''' cumplen el filtro, en el orden pedido.
        ''' </summary>
        Public Function f_dtt_listar(ByVal p_str_tabla As String, ByVal p_str_filtro As String, ByVal p_str_orden As String, ByVal p_str_campos As String, ByVal p_str_empresa As String) As DataTable
            Dim l_str_sql As String = "select " & p_str_campos & " from view_" & p_str_tabla & " where (" & IIf(p_str_filtro = "", "1=1", p_str_filtro) & ") and id_empresa=@p0"
            If p_str_orden <> "" Then l_str_sql &= " order by " & p_str_orden
            Return f_dtt_consultar(l_str_sql, Nothing, p_str_empresa)
        End Function

        ''' <summary>Literal de fecha y hora para la base de datos.</summary>
        Public Function f_str_fechaBD(ByVal p_dtm_fecha As Date) As String
            Return "'" & p_dtm_fecha.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
        End Function
    End Module
End Namespace
