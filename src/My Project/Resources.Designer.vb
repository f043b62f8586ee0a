Namespace My.Resources

    ''' <summary>
    ''' The images of the main window, kept in Resources.resx.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ForestStats.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Synch() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Synch", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Export() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Export", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UnitsOfMeasure() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UnitsOfMeasure", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Licenses() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Licenses", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property States() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("States", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Species() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Species", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Slopes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Slopes", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Prisms() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Prisms", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Classes() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Classes", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Practices() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Practices", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TreePlots() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TreePlots", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TreeStands() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TreeStands", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _Property() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Property", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Reports() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Reports", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Trees() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Trees", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RArrow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RArrow", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Surveyor() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Surveyor", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DArrow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DArrow", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LandOwners() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LandOwners", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module

End Namespace
