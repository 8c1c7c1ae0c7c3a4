''' <summary>
''' The other names under which the forms index clsConfig.Branding; BrandingTable takes every key
''' by its number, so each name carries the number of its item in BrandingKeys.
''' </summary>
Public Enum BrandedStrings_t
    WindowTitle = 2
    Login_StartupNote = 3
End Enum

Public Enum BrandedImages_t
    ControlCenter_Icon = 4
End Enum

Public Enum Branding
    CompanyIcon = 4
End Enum

Namespace config
    Public Class Branding
        Public Enum enmRegions
            ProgramIcon = 4
        End Enum
    End Class
End Namespace

Partial Public Module modEnums
    Public Enum BrandItems
        Icon = 4
    End Enum
End Module

''' <summary>
''' The branded pictures by what they show (the system information windows show the program's
''' icon).
''' </summary>
Public Enum PictureType
    SystemInfo = 4
End Enum
