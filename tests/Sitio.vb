Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' The tests change the sample database: they run one at a time, each on sample documents of its own.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A browser's session on the started site (SAMM_PORT, default 8080), signed in through the
''' sign-in stand-in: opens pages and posts their form back as a browser does, view state and
''' event validation included.
''' </summary>
Public Class Navegador
    Private ReadOnly m_obj_cliente As HttpClient
    Public Property Url As Uri
    Public Property Html As String

    Public Sub New(ByVal p_str_usuario As String)
        Dim l_obj_manejador As New HttpClientHandler With {.CookieContainer = New CookieContainer()}
        m_obj_cliente = New HttpClient(l_obj_manejador) With {.BaseAddress = New Uri("http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("SAMM_PORT"), "8080") & "/")}
        Abrir("ingreso.axd?usuario=" & p_str_usuario)
    End Sub

    Public Function Abrir(ByVal p_str_url As String) As String
        Return Leer(m_obj_cliente.GetAsync(p_str_url).Result)
    End Function

    Private Function Leer(ByVal p_obj_respuesta As HttpResponseMessage) As String
        Html = p_obj_respuesta.Content.ReadAsStringAsync().Result
        Assert.True(p_obj_respuesta.IsSuccessStatusCode, Html)
        Url = p_obj_respuesta.RequestMessage.RequestUri
        Return Html
    End Function

    ''' <summary>
    ''' Posts the form back with its fields as they stand, changed by p_arr_cambios (name, value,
    ''' name, value...; a value of Nothing leaves the field out, as an unchecked box).
    ''' </summary>
    Public Function Enviar(ByVal ParamArray p_arr_cambios As String()) As String
        Dim l_dic_campos As New Dictionary(Of String, String)
        For Each l_obj_input As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim l_str_tipo As String = Atributo(l_obj_input.Value, "type")
            If l_str_tipo = "submit" Or l_str_tipo = "image" Or (l_str_tipo = "checkbox" And Not l_obj_input.Value.Contains("checked")) Then Continue For
            l_dic_campos(Atributo(l_obj_input.Value, "name")) = If(l_str_tipo = "checkbox", "on", Atributo(l_obj_input.Value, "value"))
        Next
        For Each l_obj_select As Match In Regex.Matches(Html, "<select [^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim l_arr_opciones As String() = Opciones(l_obj_select.Groups(1).Value)
            If l_arr_opciones.Length > 0 Then l_dic_campos(l_obj_select.Groups(1).Value) = l_arr_opciones(0)
        Next
        For l_int_i As Integer = 0 To p_arr_cambios.Length - 1 Step 2
            l_dic_campos.Remove(p_arr_cambios(l_int_i))
            If p_arr_cambios(l_int_i + 1) IsNot Nothing Then l_dic_campos(p_arr_cambios(l_int_i)) = p_arr_cambios(l_int_i + 1)
        Next
        Dim l_obj_accion As New Uri(Url, WebUtility.HtmlDecode(Regex.Match(Html, "<form [^>]*action=""([^""]*)""").Groups(1).Value))
        Return Leer(m_obj_cliente.PostAsync(l_obj_accion, New FormUrlEncodedContent(l_dic_campos)).Result)
    End Function

    ''' <summary>Clicks an image button, as a browser posts it.</summary>
    Public Function Pulsar(ByVal p_str_boton As String) As String
        Return Enviar(p_str_boton & ".x", "5", p_str_boton & ".y", "5")
    End Function

    Private Shared Function Atributo(ByVal p_str_etiqueta As String, ByVal p_str_nombre As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(p_str_etiqueta, " " & p_str_nombre & "=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>Values of a list, the chosen one first.</summary>
    Public Function Opciones(ByVal p_str_lista As String) As String()
        Dim l_str_opciones As String = Regex.Match(Html, "<select name=""" & Regex.Escape(p_str_lista) & """.*?</select>", RegexOptions.Singleline).Value
        Return Regex.Matches(l_str_opciones, "<option (selected=""selected"" )?value=""([^""]*)""").Cast(Of Match)().OrderBy(Function(m) m.Groups(1).Value = "").Select(Function(m) WebUtility.HtmlDecode(m.Groups(2).Value)).ToArray()
    End Function

    ''' <summary>Rows of a grid, each as its cells' text (tags left out, entities decoded).</summary>
    Public Function Filas(ByVal p_str_grid As String) As List(Of String())
        Dim l_str_tabla As String = Regex.Match(Html, "<table [^>]*id=""" & p_str_grid & """.*?</table>", RegexOptions.Singleline).Value
        Return Regex.Matches(l_str_tabla, "<tr>(.*?)</tr>", RegexOptions.Singleline).Cast(Of Match)().Skip(1).Select(Function(f) Regex.Matches(f.Groups(1).Value, "<td>(.*?)</td>", RegexOptions.Singleline).Cast(Of Match)().Select(Function(c) WebUtility.HtmlDecode(Regex.Replace(c.Groups(1).Value, "<[^>]*>", "")).Trim()).ToArray()).ToList()
    End Function
End Class

''' <summary>The site's SQLite database (src/App_Data/samm.db), read with Debian's sqlite3.</summary>
Public Module BaseDatos
    Public Function Consultar(ByVal p_str_sql As String) As String
        Dim l_str_raiz As String = AppContext.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(l_str_raiz, "serve.sh"))
            l_str_raiz = IO.Path.GetDirectoryName(l_str_raiz.TrimEnd("/"c))
        Loop
        Dim l_obj_inicio As New ProcessStartInfo("sqlite3", {IO.Path.Combine(l_str_raiz, "src", "App_Data", "samm.db"), p_str_sql}) With {.RedirectStandardOutput = True}
        Using l_obj_proceso As Process = Process.Start(l_obj_inicio)
            Dim l_str_salida As String = l_obj_proceso.StandardOutput.ReadToEnd()
            l_obj_proceso.WaitForExit()
            Return l_str_salida.Trim()
        End Using
    End Function
End Module
