Namespace Global.macman
    ''' <summary>
    ''' Reads and writes string values of a registry key below a root key.
    ''' </summary>
    Public Class registryEngine

        Public ReadOnly Property HKeyLocalMachine As Microsoft.Win32.RegistryKey
            Get
                Return Microsoft.Win32.Registry.LocalMachine
            End Get
        End Property

        ''' <summary>
        ''' Creates the key when it is missing.
        ''' </summary>
        Public Function WriteValue(ByVal rootKey As Microsoft.Win32.RegistryKey, ByVal subKey As String, ByVal valueName As String, ByVal value As String) As Boolean
            Using key As Microsoft.Win32.RegistryKey = rootKey.CreateSubKey(subKey)
                key.SetValue(valueName, value)
            End Using
            Return True
        End Function

        ''' <summary>
        ''' Returns False and leaves value unchanged when the key or the value is missing.
        ''' </summary>
        Public Function ReadValue(ByVal rootKey As Microsoft.Win32.RegistryKey, ByVal subKey As String, ByVal valueName As String, ByRef value As String) As Boolean
            Using key As Microsoft.Win32.RegistryKey = rootKey.OpenSubKey(subKey)
                If key Is Nothing Then Return False
                Dim objValue As Object = key.GetValue(valueName)
                If objValue Is Nothing Then Return False
                value = objValue.ToString()
            End Using
            Return True
        End Function

    End Class
End Namespace
