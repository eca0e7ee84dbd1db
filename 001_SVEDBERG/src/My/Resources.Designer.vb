Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SVEDBERG.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Book_openHS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Book_openHS"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NavBack() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NavBack"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NavForward() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NavForward"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveHS() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("saveHS"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Svedberg_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Svedberg_icon"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Svedberg_splash_final() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Svedberg_splash_final"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
