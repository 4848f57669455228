Option Strict On
Option Explicit On


Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Launcher.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Audio() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Audio"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property My_Son() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("My_Son")
            End Get
        End Property
    End Module
End Namespace
