Imports Microsoft.Win32

Namespace My

    ''' <summary>My.Computer of the add-in: the framework's, with the registry below.</summary>
    <HideModuleName()>
    Friend Module MyComputerModule
        Friend ReadOnly Property Computer As New MyComputer
    End Module

    Friend Class MyComputer
        Inherits Microsoft.VisualBasic.Devices.Computer

        Public Shadows ReadOnly Property Registry As New MyRegistry
    End Class

    ''' <summary>
    ''' The registry as My.Computer.Registry gives it, except that a key named without a registry root
    ''' (as the hidden-string table names the add-in's own keys) is kept under the add-in's key in
    ''' HKEY_CURRENT_USER.
    ''' </summary>
    Friend Class MyRegistry
        Private Const AddinKey As String = "HKEY_CURRENT_USER\Software\melvavan"

        Public ReadOnly Property CurrentUser As RegistryKey
            Get
                Return Microsoft.Win32.Registry.CurrentUser
            End Get
        End Property

        Private Shared Function Rooted(ByVal keyName As String) As String
            If keyName.StartsWith("HKEY_", StringComparison.OrdinalIgnoreCase) Then Return keyName
            Return If(keyName = "", AddinKey, AddinKey & "\" & keyName)
        End Function

        Public Function GetValue(ByVal keyName As String, ByVal valueName As String, ByVal defaultValue As Object) As Object
            Return Microsoft.Win32.Registry.GetValue(Rooted(keyName), valueName, defaultValue)
        End Function

        Public Sub SetValue(ByVal keyName As String, ByVal valueName As String, ByVal value As Object)
            Microsoft.Win32.Registry.SetValue(Rooted(keyName), valueName, value)
        End Sub

        Public Sub SetValue(ByVal keyName As String, ByVal valueName As String, ByVal value As Object, ByVal valueKind As RegistryValueKind)
            Microsoft.Win32.Registry.SetValue(Rooted(keyName), valueName, value, valueKind)
        End Sub
    End Class

End Namespace
