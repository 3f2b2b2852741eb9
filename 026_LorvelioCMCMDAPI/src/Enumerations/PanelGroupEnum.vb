' Six panel modes are numbered 0 to 5, so OperationMode is the default.
Namespace Enumerations

    Public Enum PanelGroupEnum
        OperationMode
        ProgramMode
        ParameterMode
        ZeroSetMode
        ToolDataSettingMode
        MacManMode
    End Enum

End Namespace
