''' <summary>
''' Holds settings, counters and a shared EvaDataBuilder as module-level fields, so every form reads
''' and writes the same values without passing them around. The flags and SeedBase start with fixed
''' defaults, the counters start at zero, and LimitValue and ThresholdValue are constants.
''' </summary>
Module AppSettings

    Public ShowErrorDetails As Boolean = False
    Public WriteToLogger As Boolean = False
    Public Agreed As Boolean = False
    Public KeepReelLog As Boolean = False
    Public KeepHallSeed As Boolean = False
    Public SeedBase As Double = 999
    Public TrialNumber As Double = 0
    Public [Shared] As New EvaDataBuilder

    Public RoundNumber As Integer
    Public GameNumber As Integer
    Public BonusGameNumber As Integer
    Public ChanceMissCount As Integer
    Public Balance As Integer
    Public RivalTotal As Integer
    Public PlayerTotal As Integer
    Public GameLimit As Integer
    Public LastBonusGame As Integer
    Public OddBellBaseline As Integer
    Public EvenBellBaseline As Integer
    Public Const LimitValue As Integer = 20
    Public Const ThresholdValue As Integer = 8000

End Module
