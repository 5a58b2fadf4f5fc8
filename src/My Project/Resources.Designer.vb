Namespace My.Resources

    ' Strongly typed access to the program's resources (Resources.resx).
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WeatherWatcher.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' County table: a header line, then State,Type,Code,Name a line, lines ended by CR+LF.
        ''' </summary>
        Friend ReadOnly Property CountyCodes As String
            Get
                Return ResourceManager.GetString("CountyCodes")
            End Get
        End Property

        Friend ReadOnly Property _Error As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Error"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Unknown As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Unknown"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WeatherWatcherLogo As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WeatherWatcherLogo"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
