Namespace My.Resources

    ''' <summary>
    ''' The project's resources, looked up by name in Estadisticas_SEP911.Resources.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Estadisticas_SEP911.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property icono_excel() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icono_excel"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
