Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DistTimeCalc.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  The program's version, hidden by StringCipher.
        '''</summary>
        Friend ReadOnly Property AppString1() As String
            Get
                Return ResourceManager.GetString("AppString1")
            End Get
        End Property

        '''<summary>
        '''  The class that frmCalc asks GetObject for.
        '''</summary>
        Friend ReadOnly Property AppString2() As String
            Get
                Return ResourceManager.GetString("AppString2")
            End Get
        End Property
    End Module
End Namespace
