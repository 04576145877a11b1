Namespace My.Resources

    '''<summary>
    '''  The add-in's images. Resources.resx keeps each as the bytes of its PNG file, which the SDK's resource
    '''  build stores without a deserializer that a host would have to load; each property makes a new Bitmap.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("RalteZo.Revit.TrussRT.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Private Function GetBitmap(name As String) As System.Drawing.Bitmap
            Dim bytes As Byte() = CType(ResourceManager.GetObject(name, resourceCulture), Byte())
            Return New System.Drawing.Bitmap(New Global.System.IO.MemoryStream(bytes))
        End Function

        Friend ReadOnly Property CalculateVolume() As System.Drawing.Bitmap
            Get
                Return GetBitmap("CalculateVolume")
            End Get
        End Property

        Friend ReadOnly Property Configuration() As System.Drawing.Bitmap
            Get
                Return GetBitmap("Configuration")
            End Get
        End Property

        Friend ReadOnly Property CreaqteAssembly() As System.Drawing.Bitmap
            Get
                Return GetBitmap("CreaqteAssembly")
            End Get
        End Property

        Friend ReadOnly Property RecommendedUpdate() As System.Drawing.Bitmap
            Get
                Return GetBitmap("RecommendedUpdate")
            End Get
        End Property

        Friend ReadOnly Property RecommendedUpdate32() As System.Drawing.Bitmap
            Get
                Return GetBitmap("RecommendedUpdate32")
            End Get
        End Property

        Friend ReadOnly Property Sort() As System.Drawing.Bitmap
            Get
                Return GetBitmap("Sort")
            End Get
        End Property

        Friend ReadOnly Property Tag1() As System.Drawing.Bitmap
            Get
                Return GetBitmap("Tag1")
            End Get
        End Property

        Friend ReadOnly Property Tag2() As System.Drawing.Bitmap
            Get
                Return GetBitmap("Tag2")
            End Get
        End Property

        Friend ReadOnly Property TrussSystems() As System.Drawing.Bitmap
            Get
                Return GetBitmap("TrussSystems")
            End Get
        End Property

        Friend ReadOnly Property Trusses() As System.Drawing.Bitmap
            Get
                Return GetBitmap("Trusses")
            End Get
        End Property

        Friend ReadOnly Property UpdateAssembly() As System.Drawing.Bitmap
            Get
                Return GetBitmap("UpdateAssembly")
            End Get
        End Property

        Friend ReadOnly Property Workshop() As System.Drawing.Bitmap
            Get
                Return GetBitmap("Workshop")
            End Get
        End Property

        Friend ReadOnly Property WorkshopConfig() As System.Drawing.Bitmap
            Get
                Return GetBitmap("WorkshopConfig")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_AutoCopyTruss() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_AutoCopyTruss")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_ChangeUpdateTruss() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_ChangeUpdateTruss")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_CopeTrussElements() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_CopeTrussElements")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_DeleteTrussesByGrid() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_DeleteTrussesByGrid")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_DisassembleAssembly() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_DisassembleAssembly")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_FloorOpeningPosition() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_FloorOpeningPosition")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_FrameTwoBeams() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_FrameTwoBeams")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_GenerateTrusses() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_GenerateTrusses")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_Help() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_Help")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_InsertGrid() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_InsertGrid")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_InsertTruss() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_InsertTruss")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_ModifyGrid() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_ModifyGrid")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_ModifyTrussEnds() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_ModifyTrussEnds")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_SectionView() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_SectionView")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_SelectTrussesByGroup() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_SelectTrussesByGroup")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_SelectTrussesByTruss() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_SelectTrussesByTruss")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_SmartDimensions() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_SmartDimensions")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_SmartTagging() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_SmartTagging")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_Transparent() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_Transparent")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_UpdateFromRoof() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_UpdateFromRoof")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_UpdateTrussConnections() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_UpdateTrussConnections")
            End Get
        End Property

        Friend ReadOnly Property icon_16x16_about1() As System.Drawing.Bitmap
            Get
                Return GetBitmap("icon_16x16_about1")
            End Get
        End Property
    End Module
End Namespace
