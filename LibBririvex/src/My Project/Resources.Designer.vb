Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The library's own resources: the built-in pictures of TipoImmagini 1.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LibBririvex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property si1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("si1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property no1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("no1"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
