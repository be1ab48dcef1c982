Namespace My.Resources

    ''' <summary>
    ''' A strongly-typed resource module for looking up the resources in Resources.resx.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' The cached ResourceManager instance used by this module.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DaldaRel.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' The tray and forms icon, a blank placeholder.
        ''' </summary>
        Friend ReadOnly Property Algo_Order_Icon() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Algo_Order_Icon")
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
