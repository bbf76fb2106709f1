''' <summary>
''' The results of one flow condition (Min, Norm, Max or Base). A value of 0 means not yet
''' calculated, so each LE_Calc class computes its value while its slot is 0.
''' </summary>
Public Class clsResultsEachCondition

    Public Ain, Am, AlphaPipe, AlphaPrimary, Betaf, C, Density, DensityFactor, Df_Pipe, df_Orifice, diameter As Single
    Public Err55MaxFlow, FS, Fa_Avg, FaD_Pipe, Fad_Primary, FlowRate, Ftf, Fz, Kp, MaxFlowInlet, MaxFlowMeter As Single
    Public N, Nr, Pfa, Pfo, Pr, Tr, RD, ResonanceHigh, ResonanceLow, SG, SteamR4Pressure, SteamR4Temperature As Single
    Public Vinlet, Vmeter, Vsonic, Viscosity, Y, Ycrit, Z, hl, hw, hwMax, k, r As Single
    Public Error1A, Error1B, Error50, Error51, Error54, Error55 As Boolean

    ''' <summary>
    ''' Sets every result back to 0 (not calculated) and every error flag to False.
    ''' </summary>
    Public Sub Clear()
        Ain = 0 : Am = 0 : AlphaPipe = 0 : AlphaPrimary = 0 : Betaf = 0 : C = 0 : Density = 0 : DensityFactor = 0 : Df_Pipe = 0 : df_Orifice = 0 : diameter = 0
        Err55MaxFlow = 0 : FS = 0 : Fa_Avg = 0 : FaD_Pipe = 0 : Fad_Primary = 0 : FlowRate = 0 : Ftf = 0 : Fz = 0 : Kp = 0 : MaxFlowInlet = 0 : MaxFlowMeter = 0
        N = 0 : Nr = 0 : Pfa = 0 : Pfo = 0 : Pr = 0 : Tr = 0 : RD = 0 : ResonanceHigh = 0 : ResonanceLow = 0 : SG = 0 : SteamR4Pressure = 0 : SteamR4Temperature = 0
        Vinlet = 0 : Vmeter = 0 : Vsonic = 0 : Viscosity = 0 : Y = 0 : Ycrit = 0 : Z = 0 : hl = 0 : hw = 0 : hwMax = 0 : k = 0 : r = 0
        Error1A = False : Error1B = False : Error50 = False : Error51 = False : Error54 = False : Error55 = False
    End Sub

End Class
