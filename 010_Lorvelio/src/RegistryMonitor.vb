Namespace Global.RegistryUtils
    ''' <summary>
    ''' Watches one registry key, named with its root ("HKEY_LOCAL_MACHINE\SOFTWARE\..."), and raises
    ''' RegChanged on a timer thread when its values change. It compares the values every
    ''' 500 ms, which works on a file-backed registry too.
    ''' </summary>
    Public Class RegistryMonitor

        ''' <summary>
        ''' Raised from the timer's callback, which runs on a thread-pool thread, so a handler that
        ''' touches a UI must marshal back to it itself.
        ''' </summary>
        Public Event RegChanged As EventHandler

        Private Const Interval As Integer = 500

        Private ReadOnly m_rootKey As Microsoft.Win32.RegistryKey
        Private ReadOnly m_subKey As String
        Private m_timer As System.Threading.Timer
        Private m_lastValues As String

        Public Sub New(ByVal name As String)
            ' A name with no backslash gives -1 here, and Substring(0, -1) then throws
            ' ArgumentOutOfRangeException rather than the ArgumentException below.
            Dim intSeparator As Integer = name.IndexOf("\"c)
            ' The root is matched case-insensitively, and only these two roots are accepted.
            Select Case name.Substring(0, intSeparator).ToUpperInvariant()
                Case "HKEY_LOCAL_MACHINE"
                    m_rootKey = Microsoft.Win32.Registry.LocalMachine
                Case "HKEY_CURRENT_USER"
                    m_rootKey = Microsoft.Win32.Registry.CurrentUser
                Case Else
                    Throw New ArgumentException("Unsupported registry root: " & name)
            End Select
            ' For "HKEY_CURRENT_USER\SOFTWARE\App" the root is CurrentUser and the subkey is
            ' "SOFTWARE\App".
            m_subKey = name.Substring(intSeparator + 1)
        End Sub

        Public Sub Start()
            ' The snapshot is taken before the timer starts, so the first tick does not report
            ' values that were already there.
            m_lastValues = ReadValues()
            m_timer = New System.Threading.Timer(AddressOf Poll, Nothing, Interval, Interval)
        End Sub

        Private Sub Poll(ByVal state As Object)
            Dim strValues As String = ReadValues()
            ' A missing key reads as an empty string, the same as a key with no values, so
            ' creating or deleting an empty key raises nothing.
            If strValues <> m_lastValues Then
                m_lastValues = strValues
                RaiseEvent RegChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Function ReadValues() As String
            Dim objText As New System.Text.StringBuilder
            Using key As Microsoft.Win32.RegistryKey = m_rootKey.OpenSubKey(m_subKey)
                If key Is Nothing Then Return ""
                For Each strName As String In key.GetValueNames()
                    ' Each value becomes a name=value line in GetValueNames order, so a changed
                    ' value, an added or removed name, or a new order all alter the text.
                    objText.Append(strName).Append("=").Append(key.GetValue(strName)).Append(ControlChars.Lf)
                Next
            End Using
            Return objText.ToString()
        End Function

    End Class
End Namespace
