Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the project's resources in Resources.resx.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DAMPS.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' The splash screen's picture: a blank placeholder image.
        ''' </summary>
        Friend ReadOnly Property imgSplash() As Global.System.Drawing.Bitmap
            Get
                Dim abytImage() As Byte = CType(ResourceManager.GetObject("imgSplash"), Byte())
                Return New Global.System.Drawing.Bitmap(New Global.System.IO.MemoryStream(abytImage))
            End Get
        End Property
    End Module
End Namespace
