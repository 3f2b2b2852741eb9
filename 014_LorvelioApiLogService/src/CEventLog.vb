' Writes diagnostic text to the Windows event log under a configurable source name, filtered by a
' bitmask of entry categories. The first use of the class sizes the custom log and sets its
' overflow policy, then reads an enabled switch and a filter from an HKLM registry key, falling
' back to enabled with Exception and Info. Each public logging method works out a "Class.Method"
' location from the exception's TargetSite or from the caller's stack frame, and formats a
' multi-line text through CreateMessageFromException or CreateMessage. It then passes that text to
' WriteEntry with LoggingName as the source. Failures along that path are caught and dropped, so a
' logging call does not throw back into its caller.
Imports System.Text
Imports Microsoft.Win32

Friend Class CEventLog

    Private Shared s_isLoggingEnabled As Boolean = True
    Private Shared s_strLoggingName As String = "Lorvelio.Api.Log.Service"
    ''' <summary>
    ''' This Exception-only initial value is replaced by the shared constructor, which runs after
    ''' the field initializers and before any member is used, so the effective default is Exception
    ''' Or Info (3).
    ''' </summary>
    Private Shared s_enLogging As LoggingTypeEnum = LoggingTypeEnum.Exception

    Public Shared Property LoggingEnabled() As Boolean
        Get
            Return s_isLoggingEnabled
        End Get
        Set(ByVal Value As Boolean)
            s_isLoggingEnabled = Value
        End Set
    End Property

    Public Shared Property LoggingName() As String
        Get
            Return s_strLoggingName
        End Get
        Set(ByVal Value As String)
            ' An empty or Nothing name is stored as "Unknown", so WriteEntry always gets a
            ' non-empty source from this property.
            If Value Is Nothing OrElse Value.Length = 0 Then
                s_strLoggingName = "Unknown"
            Else
                s_strLoggingName = Value
            End If
            ' Registration can fail, for example without rights to create a source. The failure is
            ' swallowed and the name is kept anyway, so later writes may still fail inside
            ' WriteEntry.
            Try
                Dim Permission As EventLogPermission = New EventLogPermission(EventLogPermissionAccess.Write, ".")
                If Not EventLog.SourceExists(s_strLoggingName) Then
                    ' A new source is bound to the "Lorvelio" log; a name already registered to
                    ' another log stays there.
                    EventLog.CreateEventSource(s_strLoggingName, "Lorvelio")
                End If
            Catch

            End Try
        End Set
    End Property

    Public Shared Property LoggingType() As LoggingTypeEnum
        Get
            Return s_enLogging
        End Get
        Set(ByVal Value As LoggingTypeEnum)
            s_enLogging = Value
        End Set
    End Property

    Shared Sub New()
        ' Tunes the custom log so that old entries are overwritten once it reaches 1024 KB instead
        ' of filling up. Any failure here, such as a missing log or too few rights, is ignored and
        ' configuration continues below.
        Try
            Dim Permission As EventLogPermission = New EventLogPermission(EventLogPermissionAccess.Write, ".")
            Dim elLorvelio As EventLog = New EventLog("Lorvelio")
            If Not elLorvelio Is Nothing Then
                If elLorvelio.OverflowAction <> OverflowAction.OverwriteAsNeeded Then
                    elLorvelio.ModifyOverflowPolicy(OverflowAction.OverwriteAsNeeded, 0)
                End If
                If elLorvelio.MaximumKilobytes <> 1024 Then
                    elLorvelio.MaximumKilobytes = 1024
                End If
            End If
        Catch

        End Try


        Try
            ' The key is opened read-only. loggingEnabled must convert to Boolean, and loggingType
            ' must be a numeric string holding the flag bits.
            Using progRegKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\OAC\Thinc-API", False)

                If Not (progRegKey Is Nothing) Then
                    LoggingEnabled = CBool(progRegKey.GetValue("loggingEnabled"))
                    Dim strType As String = CStr(progRegKey.GetValue("loggingType"))
                    Dim enType As LoggingTypeEnum
                    ' For example, a loggingType of "5" gives Exception Or Debug, so Info messages
                    ' are filtered out.
                    enType = CType(CInt(strType), LoggingTypeEnum)
                    LoggingType = enType
                Else
                    LoggingEnabled = True
                    LoggingType = LoggingTypeEnum.Exception Or LoggingTypeEnum.Info
                End If
            End Using
        Catch

            ' Any read or conversion error, such as a non-numeric loggingType, lands here. It also
            ' overrides a loggingEnabled value that was read before the error.
            LoggingEnabled = True
            LoggingType = LoggingTypeEnum.Exception Or LoggingTypeEnum.Info
        End Try

    End Sub

    ''' <summary>
    ''' The caller's message comes first, then the exception message, a "-- " separator and the
    ''' stack trace. The whole block becomes the "Message:" part of CreateMessage's output.
    ''' </summary>
    Private Shared Function CreateMessageFromException(ByVal exc As Exception, Optional ByVal message As String = Nothing, Optional ByVal location As String = Nothing) As String
        Dim messageBuilder As StringBuilder = New StringBuilder

        If (Not message Is Nothing) Then
            messageBuilder.AppendLine(message)
        End If

        If (Not exc Is Nothing) Then
            messageBuilder.AppendLine(exc.Message)
            messageBuilder.AppendLine("-- ")
            messageBuilder.AppendLine(exc.StackTrace)
        End If

        Return CreateMessage(messageBuilder.ToString, location)
    End Function

    ''' <summary>
    ''' Produces lines such as "Logging name: X", "Location: Ns.Cls.Method" and "Message: ...". Each
    ''' line is left out when its value is Nothing.
    ''' </summary>
    Private Shared Function CreateMessage(ByVal message As String, ByVal location As String) As String
        Dim messageBuilder As StringBuilder = New StringBuilder

        If (Not LoggingName Is Nothing) Then
            messageBuilder.Append("Logging name: ")
            messageBuilder.AppendLine(LoggingName)
        End If

        If (Not location Is Nothing) Then
            messageBuilder.Append("Location: ")
            messageBuilder.AppendLine(location)
        End If

        If (Not message Is Nothing) Then
            messageBuilder.Append("Message: ")
            messageBuilder.AppendLine(message)
        End If

        Return messageBuilder.ToString
    End Function

    ''' <summary>
    ''' A missing part becomes "{Unknown}", so two Nothing arguments give "{Unknown}.{Unknown}".
    ''' </summary>
    Private Shared Function CreateLocationName(ByVal className As String, ByVal methodName As String) As String
        Dim locationName As String = ""
        If (Not className Is Nothing) Then
            locationName = locationName + className
        Else
            locationName = locationName + "{Unknown}"
        End If

        locationName = locationName + "."

        If (Not methodName Is Nothing) Then
            locationName = locationName + methodName
        Else
            locationName = locationName + "{Unknown}"
        End If

        Return locationName
    End Function

    Private Shared Function GetClassName(ByVal t As Type) As String
        If (Not t Is Nothing) Then
            ' Cuts the arity suffix and type arguments from generic names, so "Ns.Box`1[[...]]"
            ' becomes "Ns.Box".
            If t.IsGenericType AndAlso (t.FullName.IndexOf("`"c) > 0) Then
                Return t.FullName.Substring(0, t.FullName.IndexOf("`"c))
            Else
                Return t.FullName
            End If
        Else
            Return Nothing
        End If
    End Function

    Private Shared Function GetMethodName(ByVal m As Reflection.MethodBase) As String
        If (Not m Is Nothing) Then
            Return m.Name
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Flag values combine bitwise: 3 means Exception and Info, 7 means all three.
    ''' </summary>
    <Serializable()> _
    <Flags()> _
    Public Enum LoggingTypeEnum
        Exception = 1
        Info = 2
        Debug = 4
    End Enum

    Public Shared Sub LogException(ByVal exc As Exception, Optional ByVal message As String = Nothing, Optional ByVal Type As EventLogEntryType = EventLogEntryType.Error)
        ' Written only when logging is enabled and the Exception bit is set in LoggingType.
        If (LoggingEnabled AndAlso (LoggingType And LoggingTypeEnum.Exception) = LoggingTypeEnum.Exception) Then
            Try
                Dim method As Reflection.MethodBase = Nothing
                Dim methodName As String = Nothing
                Dim className As String = Nothing

                Dim logName As String = Nothing
                Dim locationName As String = Nothing
                Dim logMessage As String = Nothing

                ' TargetSite names the method that threw, not the caller of LogException. It is
                ' Nothing for an exception that was never thrown, which gives
                ' "{Unknown}.{Unknown}". A Nothing exc throws here and is swallowed, so nothing is
                ' logged.
                method = exc.TargetSite

                If Not method Is Nothing Then
                    'Get the method name
                    methodName = GetMethodName(method)

                    'Get the full class name
                    className = GetClassName(method.ReflectedType)
                End If

                'Log (make sure the original exception doesn't get covered up)
                logName = LoggingName
                locationName = CreateLocationName(className, methodName)
                logMessage = CreateMessageFromException(exc, message, locationName)
                WriteEntry(logName, logMessage, Type)

            Catch
                'Do nothing
            End Try
        End If
    End Sub

    'Add back for backwards compatibility
    Public Shared Sub LogExceptionMessage(ByVal exc As Exception, Optional ByVal message As String = Nothing)
        ' Unlike LogException, this ignores LoggingEnabled and LoggingType and always writes an
        ' Error entry.
        Try
            Dim method As Reflection.MethodBase = Nothing
            Dim methodName As String = Nothing
            Dim className As String = Nothing

            Dim logName As String = Nothing
            Dim locationName As String = Nothing
            Dim logMessage As String = Nothing

            method = exc.TargetSite

            If Not method Is Nothing Then
                'Get the method name
                methodName = GetMethodName(method)

                'Get the full class name
                className = GetClassName(method.ReflectedType)
            End If

            'Log (make sure the original exception doesn't get covered up)
            logName = LoggingName
            locationName = CreateLocationName(className, methodName)
            logMessage = CreateMessageFromException(exc, message, locationName)
            WriteEntry(logName, logMessage, EventLogEntryType.Error)

        Catch
            'Do nothing
        End Try
    End Sub

    Public Shared Sub LogMessage(ByVal message As String, Optional ByVal Type As EventLogEntryType = EventLogEntryType.Information, Optional ByVal LogType As LoggingTypeEnum = LoggingTypeEnum.Info)
        ' Passes when any bit of LogType is set in LoggingType. For example, a LoggingType of 5
        ' with the default Info (2) gives 0 and the message is skipped, while Debug (4) passes.
        If (LoggingEnabled AndAlso (LoggingType And LogType) <> 0) Then
            Try
                Dim method As Reflection.MethodBase = Nothing
                Dim methodName As String = Nothing
                Dim className As String = Nothing

                Dim logName As String = Nothing
                Dim locationName As String = Nothing
                Dim entryMessage As String = Nothing

                ' Frame 1 is the method that called LogMessage, so the location names the caller
                ' rather than this class.
                Dim callStack As StackFrame = New StackFrame(1) 'Go back one level
                If callStack IsNot Nothing Then
                    'Get the method name
                    method = callStack.GetMethod
                    methodName = GetMethodName(method)

                    If Not method Is Nothing Then
                        'Get the full class name
                        className = GetClassName(method.ReflectedType)
                    End If

                    logName = LoggingName
                    locationName = CreateLocationName(className, methodName)
                    entryMessage = CreateMessage(message, locationName)
                    WriteEntry(logName, entryMessage, Type)
                Else
                    logName = LoggingName
                    locationName = CreateLocationName(Nothing, Nothing)
                    entryMessage = CreateMessage(message, locationName)
                    WriteEntry(logName, entryMessage, Type)
                End If
            Catch
                'Do nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same location lookup as LogMessage, but it ignores the enabled switch and the filter. The
    ''' Type and LogType arguments are not used, and the entry is always written as Information.
    ''' </summary>
    Public Shared Sub LogInfoMessage(ByVal message As String, Optional ByVal Type As EventLogEntryType = EventLogEntryType.Information, Optional ByVal LogType As LoggingTypeEnum = LoggingTypeEnum.Info)
        Try
            Dim method As Reflection.MethodBase = Nothing
            Dim methodName As String = Nothing
            Dim className As String = Nothing

            Dim logName As String = Nothing
            Dim locationName As String = Nothing
            Dim LogMessage As String = Nothing

            Dim callStack As StackFrame = New StackFrame(1) 'Go back one level
            If callStack IsNot Nothing Then
                'Get the method name
                method = callStack.GetMethod
                methodName = GetMethodName(method)

                If Not method Is Nothing Then
                    'Get the full class name
                    className = GetClassName(method.ReflectedType)
                End If

                logName = LoggingName
                locationName = CreateLocationName(className, methodName)
                LogMessage = CreateMessage(message, locationName)
                WriteEntry(logName, LogMessage, EventLogEntryType.Information)
            Else
                logName = LoggingName
                locationName = CreateLocationName(Nothing, Nothing)
                LogMessage = CreateMessage(message, locationName)
                WriteEntry(logName, LogMessage, EventLogEntryType.Information)
            End If
        Catch
            'Do nothing
        End Try
    End Sub

    Private Shared Sub WriteEntry(ByVal source As String, ByVal message As String, ByVal type As EventLogEntryType)
        ' A Nothing message or an empty source is dropped silently. Errors from the event log
        ' write are swallowed as well.
        If (Not source Is Nothing) AndAlso (source.Length > 0) AndAlso (Not message Is Nothing) Then
            Try
                Dim Permission As EventLogPermission = New EventLogPermission(EventLogPermissionAccess.Write, ".")
                EventLog.WriteEntry(source, message, type)
            Catch
                'Do nothing
            End Try
        End If
    End Sub

End Class
