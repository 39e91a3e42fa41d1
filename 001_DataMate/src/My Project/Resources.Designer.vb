Namespace My.Resources

    '''<summary>
    '''  Strongly-typed access to the strings of Resources.resx.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DataMate.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property NodeConnections() As String
            Get
                Return ResourceManager.GetString("NodeConnections")
            End Get
        End Property

        Friend ReadOnly Property RegDbFile() As String
            Get
                Return ResourceManager.GetString("RegDbFile")
            End Get
        End Property
    End Module
End Namespace
