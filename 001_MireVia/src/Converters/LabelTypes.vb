Namespace Converters
''' <summary>
''' The labels of the deployment statistics whose font size DeploymentStatFontSizeConverter picks
''' (its ConverterParameter).
''' </summary>
Public Enum LabelTypes
    OverallDeploymentNumber = 0
    OverallDeploymentPercentLabel = 1
End Enum
End Namespace
