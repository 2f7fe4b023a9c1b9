' Five phases, Step0 through Step4, with values 0 to 4.
Namespace Progress
Public Enum Phase
    Step0 = 0
    Step1 = 1
    Step2 = 2
    Step3 = 3
    Step4 = 4
End Enum
End Namespace
