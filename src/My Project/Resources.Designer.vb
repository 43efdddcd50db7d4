Namespace My.Resources

    ' The program's resources (My Project\Resources.resx), strongly typed.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SyraRel.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property CYSALOR_Mivavik_490() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CYSALOR_Mivavik_490"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module

End Namespace
