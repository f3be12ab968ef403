''' <summary>
''' The problems that CodeAnalyzer reports. HtmlConverter reads the text of ID n from
''' strProblemIDnnn, and treats ID 25 as the know-how note.
''' </summary>
Public Enum CreateBlockInfo_Problem
    NRForConnectionOriented = 1
    lenght0Check = 2
    Lenght0bytecheck = 3
    CRCErrorCheck = 4
    NumberCFCChanged = 5
    SFC60_61_ACCU_2 = 6
    SFC79_80_ACCU_1 = 7
    ListCreatedObjects = 8
    NoFlag = 9
    ErrorInfoInfeed = 10
    FBNumberNoError = 11
    SFC51ResultsDiffers = 12
    SFC57_60_62 = 13
    SFC57_61_AR1 = 14
    ChangeOfPlus = 15
    AccuShortOB41 = 16
    AccuShortOB81 = 17
    LegalButFall = 18
    MoreWarmStarts = 19
    SFC20linked = 20
    JumpLogicalOp = 21
    EnterLeaveChanged = 22
    PushPopPosChanged = 23
    LSTWCommand = 24
    KnowHowProtection = 25
End Enum

''' <summary>
''' The level of a finding: HtmlConverter colours PL1 red and PL2 yellow; PL0 is only a note.
''' </summary>
Public Enum CreateBlockInfo_ProblemLevel
    PL0 = 0
    PL1 = 1
    PL2 = 2
End Enum
