' Implements the command API abstraction by forwarding program selection and last-error lookup to
' one interop NCGCommand object, passing each argument through unchanged and returning its result.
' That object is created in the constructor and kept for the instance's lifetime, so
' GetLastErrorMsg reports on the same object the selection calls used.
Imports System.Resources
Imports Lorvelio.Interop.GCMDAPI

Namespace CommandAPI
    Friend Class CCommandApi
        Inherits ICommandApi

#Region "Variables"
        ''' <summary>
        ''' Set only in the constructor, and each of the three methods relies on it being
        ''' non-Nothing.
        ''' </summary>
        Private m_objCommandApi As NCGCommand
#End Region

#Region "Methods"

        Public Sub New()
            m_objCommandApi = New Lorvelio.Interop.GCMDAPI.NCGCommand()
        End Sub

        Public Overrides Function SelectMainProgram(ByVal strMainProgramFileName As String, _
                                                    Optional ByVal strSubProgramFileName As String = "", _
                                                    Optional ByVal strSystemSubstituteProgramFileName As String = "", _
                                                    Optional ByVal strProgramName As String = "") As Short
            Return m_objCommandApi.SelectMainProgram(strMainProgramFileName, strSubProgramFileName, strSystemSubstituteProgramFileName, strProgramName)
        End Function

        Public Overrides Function SelectScheduleProgram(ByVal strScheduleProgramFileName As String) As Short
            Return m_objCommandApi.SelectScheduleProgram(strScheduleProgramFileName)
        End Function

        Public Overrides Function GetLastErrorMsg() As String
            Return m_objCommandApi.GetLastErrorMsg()
        End Function

#End Region


    End Class
End Namespace
