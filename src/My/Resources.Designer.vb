Namespace My.Resources

    ' The images of Resources.resx, which all point at one blank placeholder picture.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WindowsApplication1.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ArrowDownNext16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowDownNext16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ArrowUpPrevious16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ArrowUpPrevious16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ClearTarget() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ClearTarget", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Configure16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Configure16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Double_Take16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Double_Take16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Double_Take516() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Double_Take516", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MaximizeEvents() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MaximizeEvents", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MaximizeInfo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MaximizeInfo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MaximizeSource() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MaximizeSource", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MaximizeTarget() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MaximizeTarget", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Monitor16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Monitor16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Search16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Search16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SplitEvenly() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SplitEvenly", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SplitHorizontal() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SplitHorizontal", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SwitchSourceTarget() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SwitchSourceTarget", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TextFile16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TextFile16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property View16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("View16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Warning16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Warning16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cmrepset() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cmrepset", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property copy_clipboard_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("copy_clipboard_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete_x_16_h() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete_x_16_h", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property door_out() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("door_out", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property eventlog() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("eventlog", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder_open_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder_open_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mail_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mail_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property newwindow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("newwindow", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh_doc_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh_doc_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sysinfo1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sysinfo1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sysinfo11() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sysinfo11", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
