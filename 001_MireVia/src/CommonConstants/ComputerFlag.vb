Namespace CommonConstants
    ''' <summary>
    ''' Bits of a computer's agent flags (computers.Flags), the same values as modEnums.Flags.
    ''' </summary>
    <Flags>
    Public Enum ComputerFlag
        FastTalkFlag = modEnums.Flags.FastTalk
        MasterFlag = modEnums.Flags.Master
        ProbeFlag = modEnums.Flags.ProbeEnabled
    End Enum
End Namespace
