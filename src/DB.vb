Partial Public Module modPublic

    ''' <summary>
    ''' The reference-data store, filled once at start-up by clsLoadDB.Fill from RenteRen.db.txt.
    ''' Every member is Shared, so frmMain's DB field, DB.X and the project-level import all reach
    ''' the same tables. Each array holds its rows in file order, and the lookups take the first
    ''' match.
    ''' </summary>
    Public Class DB
        ''' <summary>
        ''' Shown in the status bar and written into reports; both must convert with CInt.
        ''' </summary>
        Public Shared VersionMajor, VersionMinor As String
        Public Shared PipeTable As clsPipeTable
        ''' <summary>
        ''' Unit rows. Flow: value / (C1 * C2) / 60 gives ft3/s (Volume) or lbm/s. Pressure: value *
        ''' C5 gives psi. DP: value * C3 gives inches of water. Density: value * C4 gives lbm/ft3.
        ''' Viscosity: cP / C7 gives the unit.
        ''' </summary>
        Public Shared FlowParameters(), PressureParameters(), DPpressureParameters(), DensityParameters(), ViscosityParameters() As clsUnitRow
        Public Shared LiquidProperties(), GasProperties() As clsFluidRow
        Public Shared PitotProperties() As clsPitotRow
        Public Shared NonPitotProperties() As clsNonPitotRow
        ''' <summary>
        ''' Venturi beta per model; the last row is the fallback for sizes without a row.
        ''' </summary>
        Public Shared BetaTable() As clsBetaRow
        ''' <summary>
        ''' One row per option combination that GetIOindex forms; the columns give each box's mode.
        ''' </summary>
        Public Shared IO() As clsIORow
    End Class

End Module

''' <summary>
''' One unit of a DB unit table. Only the factor of its own table is set.
''' </summary>
Public Class clsUnitRow
    Public Units As String, C1, C2, C3, C4, C5, C7 As Single, FileID As Integer, Volume As Boolean
End Class

''' <summary>
''' One liquid or gas. Name1 is the fluid type, Name2 the fluid name (empty when the type has only
''' one), Title the caption of the name list. T in °R, P in psia. Pv: log10 mmHg = A + B/T +
''' C·log10 T + D·T + E·T² with T in K. Liquid viscosity: log10 cP = A + B/T + C·T + D·T². Gas
''' viscosity: cP = A + B·T + C·T². Cp: A + B·T + ... + E·T⁴ in the units of constR0.
''' </summary>
Public Class clsFluidRow
    Public Name1, Name2 As String, FileID, FluidCode As Integer
    Public MolWeight, Tc, Pc, Zc, AcentricFactor, Tmelt, Pv_A, Pv_B, Pv_C, Pv_D, Pv_E, Liq_A, Liq_B, Liq_C, Liq_D As Single
    Public Gas_A, Gas_B, Gas_C, Cp_A, Cp_B, Cp_C, Cp_D, Cp_E As Single
    Public Property Title As String
    Public Property Active As Boolean
End Class

''' <summary>
''' One pitot sensor, keyed by Type and Size. Diameters in inches; Kp = (1 - A·β²) / √(1 + B·(1 -
''' A·β²)²).
''' </summary>
Public Class clsPitotRow
    Public Type, Size As String
    Public Dmin_Dropdown, Dmax_Dropdown, Kp_A, Kp_B, Kp_Diameter, Lfactor, PPL_K, Re_Min, ResonanceSingle, ResonanceDouble, Y_A, Y_B As Single
End Class

''' <summary>
''' One non-pitot series, keyed by Name and the open pipe-ID range Limit_Dmin_Factor to
''' Limit_Dmax_Factor (inches). Cd = A - B·β^C; loss = (A + B·β + C·β²)·DP.
''' </summary>
Public Class clsNonPitotRow
    Public Name As String
    Public Cd_A, Cd_B, Cd_C, Limit_BetaMax, Limit_BetaMin, Limit_Dmin_Dropdown, Limit_Dmax_Dropdown, Limit_Dmin_Factor, Limit_Dmax_Factor As Single
    Public Limit_ReMin, Limit_ReMin_Spec, Limit_ReMax_Spec, PPL_A, PPL_B, PPL_C, Y_A, Y_B, Y_C As Single
End Class

Public Class clsBetaRow
    Public Size As String, v10, v20, v38, v65 As Single
End Class

Public Class clsIORow
    Public OptCustomFluid, OptGas, OptCalibrated As Boolean, OptCalcType, OptInputType As Short
    Public FlowRate, Viscosity, Density, SGf, SGs, SGb, Z, MW, k, DPmin, DPnorm, DPmax, Kp, DensityInput, MWInput, SGInput As modPublic.IO
End Class
