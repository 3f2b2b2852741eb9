' Two type codes, 1 and 2; the default value of zero has no name.
Namespace Enumerations

    Friend Enum P300ATCTypesEnum
        Normal = 1
        ManualAttachmentTool = 2
    End Enum

End Namespace
