Namespace My.Resources

    ''' <summary>
    ''' My.Resources over Resources.resx (embedded as MeldeVo.Resources.resources): the mark and
    ''' template images are read by name through ResourceManager, the cursor through _2004point3.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("MeldeVo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _2004point3() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("_2004point3"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
