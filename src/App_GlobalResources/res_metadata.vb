Namespace Resources
    ''' <summary>
    ''' Clase tipada del recurso global res_metadata, que lee como la que genera Visual Studio:
    ''' del ensamblado App_GlobalResources que el sitio compila.
    ''' </summary>
    Friend Class res_metadata
        ''' <summary>
        ''' Cached ResourceManager; it stays Nothing until the first read of ResourceManager, and
        ''' every text property below reads through it.
        ''' </summary>
        Private Shared s_obj_recursos As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' Built on the first read only; later reads return the same instance.
                If s_obj_recursos Is Nothing Then
                    ' The base name Resources.res_metadata is looked up in the App_GlobalResources
                    ' assembly, loaded by name, so that assembly must load when the first text is
                    ' read.
                    s_obj_recursos = New Global.System.Resources.ResourceManager("Resources.res_metadata", Global.System.Reflection.Assembly.Load("App_GlobalResources"))
                End If
                Return s_obj_recursos
            End Get
        End Property

        Friend Shared ReadOnly Property cat_tipocatalogo_tipocatalogo() As String
            Get
                ' GetString uses the current UI culture and returns Nothing when the key is
                ' absent.
                Return ResourceManager.GetString("cat_tipocatalogo_tipocatalogo")
            End Get
        End Property

        Friend Shared ReadOnly Property cat_catalogo_catalogo() As String
            Get
                Return ResourceManager.GetString("cat_catalogo_catalogo")
            End Get
        End Property

        Friend Shared ReadOnly Property gen_bodega_bodega() As String
            Get
                Return ResourceManager.GetString("gen_bodega_bodega")
            End Get
        End Property
    End Class
End Namespace
