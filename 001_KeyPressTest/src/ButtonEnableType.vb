''' <summary>
''' Test states numbered 0 to 5 in order, with Pause at 20 and Noconn at 99.
''' </summary>
Public Enum ButtonEnableType
    ReadyTest = 0
    WaitARaising = 1
    BeginTest = 2
    SuccessfulFinishTest = 3
    FinishTest_BecauseOfButtonPressed = 4
    FinishTest_BecauseOfFailure = 5
    Pause = 20
    Noconn = 99
End Enum
