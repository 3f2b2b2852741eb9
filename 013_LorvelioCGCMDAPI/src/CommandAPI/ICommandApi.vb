' Defines the abstract operations a command API implementation must supply. These are selecting a
' main program with optional subprogram, substitute and name parameters, selecting a schedule
' program, and reading the last error message, with both selections returning Short.
Imports Lorvelio.Interop.GCMDAPI

Namespace CommandAPI
    Friend MustInherit Class ICommandApi

#Region "Methods"
        Public MustOverride Function SelectMainProgram(ByVal strMainProgramFileName As String, _
                                                       Optional ByVal strSubProgramFileName As String = "", _
                                                       Optional ByVal strSystemSubstituteProgramFileName As String = "", _
                                                       Optional ByVal strProgramName As String = "") As Short
        Public MustOverride Function SelectScheduleProgram(ByVal strScheduleProgramFileName As String) As Short
        Public MustOverride Function GetLastErrorMsg() As String

#End Region

    End Class
End Namespace
