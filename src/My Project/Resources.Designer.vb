'------------------------------------------------------------------------------
' Written by hand from Resources.resx: the SDK does not generate it.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("PasscoderesetTool.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property exportIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("exportIcon"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
