Public Module Enumerations

    ''' <summary>
    ''' The flow equation numbers that FindEquation returns and Results.FlowEquation holds.
    ''' </summary>
    Public Enum Equations
        Eq1 = 1
        Eq2
        Eq3
        Eq4
        Eq5
        Eq6
        Eq7
        Eq8
        Eq9
        Eq10
        Eq11
        Eq12
        Eq13
        Eq14
        Eq15
    End Enum

End Module
