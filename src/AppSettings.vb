Module AppSettings

    Public ShowErrorDetails As Boolean = False
    Public FlagOne As Boolean = False
    Public FlagTwo As Boolean = False
    Public FlagThree As Boolean = False
    Public FlagFour As Boolean = False
    Public UpperBound As Double = 999
    Public LowerBound As Double = 0
    Public [Shared] As New EvaDataBuilder

    Public IntValue1 As Integer
    Public IntValue2 As Integer
    Public IntValue3 As Integer
    Public IntValue4 As Integer
    Public IntValue5 As Integer
    Public IntValue6 As Integer
    Public IntValue7 As Integer
    Public IntValue8 As Integer
    Public IntValue9 As Integer
    Public IntValue10 As Integer
    Public IntValue11 As Integer
    Public Const LimitValue As Integer = 20
    Public Const ThresholdValue As Integer = 8000

End Module
