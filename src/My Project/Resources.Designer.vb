Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("CybeLio.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property


        Friend ReadOnly Property baraj_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("baraj_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property brisi_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("brisi_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dodadi_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dodadi_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property email() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("email", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property izlezi_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("izlezi_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property izvrsi_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("izvrsi_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nov_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nov_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ok_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ok_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pecati_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pecati_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property poveke_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("poveke_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property prikazi_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("prikazi_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property promeni_golemo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("promeni_golemo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
