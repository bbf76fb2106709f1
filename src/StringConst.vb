''' <summary>
''' Holds the shared display strings and option lists for a flow meter calculation tool: calculation
''' types, fluid media, meter types, meter shapes, beta choices, sensor sizes, units, base
''' conditions and two gas constants. The Const strings are the single values; the Public arrays
''' group them into ordered option lists, so a selected list entry can be compared directly with its
''' constant. Several constants share the same text: "Venturi Exact Sizing" appears three times and
''' "Standard" three times. Comparing values alone therefore cannot tell which group a "Standard" or
''' "Venturi Exact Sizing" string came from.
''' </summary>
Module StringConst

    Public Const constCalcTypeStandard = "Standard"
    Public Const constCalcTypeExactSize = "Venturi Exact Sizing"
    Public Const constCalcTypeOtherDP = "Other DP"

    'exact sizing
    Public Const constExactSizingCalc = "Venturi Exact Sizing"
    ''' <summary>
    ''' "Coin Exact Sizing" is not in any option list in this module.
    ''' </summary>
    Public Const constMeterTypeCoinExactSizing = "Coin Exact Sizing"


    'Regular Calculation type descriptions for calculation summary..
    Public Const constCalDescriptionStd = "Calculation  (Standard - Solve for DP)"
    Public Const constCalDescriptionExact = "Calculation  (Exact Sizing - Enter DP, Solve for K)"
    Public Const constCalDescriptionCalibrated = "Calculation  (Calibrated - Enter K, Solve New DP)"
    Public Const constCalDescriptionOtherDP = "Calculation  (Other DP - Enter DP, Solve for Flow)"


    'Fluid Medium
    Public Const constFluidMediumLiquid = "Liquid"
    Public Const constFluidMediumGas = "Gas"
    Public Const constFluidMediumSteam = "Steam"

    ''' <summary>
    ''' Unlike the Const strings, the Public arrays are fields, so any code can change their
    ''' elements at run time. This list has the order Liquid, Gas, Steam.
    ''' </summary>
    Public ConstFluidMediumList() As String = {constFluidMediumLiquid, constFluidMediumGas, constFluidMediumSteam}

    'meterType
    Public Const constMeterTypeVenturi = "Venturi"
    Public Const constMeterTypeVenturiExactSizing = "Venturi Exact Sizing"
    Public Const constMeterTypePitotTube = "Pitot Tube"
    Public Const constMeterTypeCoin = "Coin Segmented Wedge"
    Public Const constMeterTypeGemini = "Gemini"

    ''' <summary>
    ''' The meter type list leaves out constMeterTypeVenturiExactSizing, so exact sizing is not
    ''' offered as a meter type here.
    ''' </summary>
    Public constMeterTypeList() As String = {constMeterTypeVenturi, constMeterTypePitotTube, constMeterTypeCoin, constMeterTypeGemini}

    'Meter Shape
    Public Const constLowLoss = "Low Loss (V/LPL)"
    Public Const constClassical = "Classical (SSL)"
    Public Const constNozzle = "Nozzle (SSM)"
    Public Const constCV = "CV"
    Public Const constVBrass = "V-Brass"
    Public Const constEllipse = "Ellipse"
    Public Const constRound = "Round"
    Public Const constAYR = "AYR / ARYSS"
    Public Const constStandard = "Standard"
    Public Const constRemote = "Remote Seals"
    Public Const constGemini = "Gemini"

    Public constShapeList_Venturi() As String = {constLowLoss, constClassical, constNozzle, constCV, constVBrass}

    ''' <summary>
    ''' Exact sizing offers only the first three Venturi shapes, not CV or V-Brass.
    ''' </summary>
    Public constShapeList_Venturi_ExactSizing() As String = {constLowLoss, constClassical, constNozzle}
    Public constShapeList_Pitot() As String = {constEllipse, constRound, constAYR}
    Public constShapeList_Coin() As String = {constStandard, constRemote}
    Public constShapeList_Gemini() As String = {constGemini}

    ' beta list 
    Public Const constV10 = "(V-10)"
    Public Const constV20 = "(V-20)"
    Public Const constV38 = "(V-38)"
    Public Const constV65 = "(V-65)"

    ''' <summary>
    ''' constGem_Custom has the same "Custom" text, so a "Custom" beta matches in the low-loss,
    ''' classical, nozzle and Gemini lists.
    ''' </summary>
    Public Const constCustom = "Custom"

    Public constBetaList_LowLoss() As String = {constV10, constV20, constV38, constV65, constCustom}

    ''' <summary>
    ''' Classical and nozzle labels put the numeric beta first, for example "0.35 (SSL-1)", so any
    ''' parse of the number must stop at the space.
    ''' </summary>
    Public Const constSSL1 = "0.35 (SSL-1)"
    Public Const constSSL2 = "0.49 (SSL-2)"
    Public Const constSSL3 = "0.63 (SSL-3)"
    Public Const constSSL4 = "0.75 (SSL-4)"

    Public constBetaList_Classical() As String = {constSSL1, constSSL2, constSSL3, constSSL4, constCustom}

    Public Const constSSM1 = "0.35 (SSM-1)"
    Public Const constSSM2 = "0.49 (SSM-2)"
    Public Const constSSM3 = "0.63 (SSM-3)"
    Public Const constSSM4 = "0.75 (SSM-4)"

    Public constBetaList_Nozzle() As String = {constSSM1, constSSM2, constSSM3, constSSM4, constCustom}

    Public Const constCoin1 = "Coin-1 (R=0.2)"
    Public Const constCoin2 = "Coin-2 (R=0.3)"
    Public Const constCoin3 = "Coin-3 (R=0.4)"
    Public Const constCoin4 = "Coin-4 (R=0.5)"
    Public Const constCoin5 = "Coin-5 (R=0.6)"
    Public Const constCoin6 = "Coin-6 (R=0.7)"

    ''' <summary>
    ''' The Coin list has no Custom entry, and its labels give R values instead of a beta number.
    ''' </summary>
    Public constBetaList_Coin() As String = {constCoin1, constCoin2, constCoin3, constCoin4, constCoin5, constCoin6}

    Public Const constGem_4 = "-4"
    Public Const constGem_5 = "-5"
    Public Const constGem_6 = "-6"
    Public Const constGem_7 = "-7"
    Public Const constGem_8 = "-8"
    Public Const constGem_Custom = "Custom"

    ''' <summary>
    ''' CV allows only V-38 and V-65, while V-Brass uses the four low-loss sizes without Custom.
    ''' </summary>
    Public constBetaList_CV() As String = {constV38, constV65}
    Public constBetaList_VBrass() As String = {constV10, constV20, constV38, constV65}
    Public constBetaList_Gemini() As String = {constGem_4, constGem_5, constGem_6, constGem_7, constGem_8, constGem_Custom}


    ' sensor sizes
    Public Const constEllipse12mm = "1/2"" (12mm)"
    ''' <summary>
    ''' The doubled quote inside a VB string gives one inch mark, so this shows as 7/8" (22mm).
    ''' </summary>
    Public Const constEllipse22mm = "7/8"" (22mm)"
    Public Const constEllipse32mm = "1 1/4"" (32mm)"
    Public Const constEllipse57mm = "2 1/4"" (57mm)"

    Public constSensor_Ellipse() As String = {constEllipse12mm, constEllipse22mm, constEllipse32mm, constEllipse57mm}

    ''' <summary>
    ''' constRound12mm has the same text as constEllipse12mm, so the sensor text alone does not show
    ''' which shape it belongs to.
    ''' </summary>
    Public Const constRound8mm = "5/16"" (8mm)"
    Public Const constRound9mm = "3/8"" (9mm)"
    Public Const constRound12mm = "1/2"" (12mm)"
    Public Const constRound25mm = "1"" (25mm)"

    Public constSensor_Round() As String = {constRound8mm, constRound9mm, constRound12mm, constRound25mm}

    ''' <summary>
    ''' AYR offers a single sensor, the 32mm ellipse size.
    ''' </summary>
    Public constSensor_AYR() As String = {constEllipse32mm}


    'temperature units..
    Public Const constTempF = "°F"
    Public Const constTempC = "°C"
    Public Const constTempK = "K"
    ''' <summary>
    ''' "R" here is the Rankine unit, shown without a degree sign, unlike °F and °C.
    ''' </summary>
    Public Const constTempR = "R"

    Public constTemperatureUnitsList() As String = {constTempF, constTempC, constTempK, constTempR}

    'units of pipe...
    Public Const constPipe = "Pipe"
    Public Const constTube = "Tube/Custom Pipe"
    Public Const constDuct = "Duct"

    Public constPipeStyleList() As String = {constPipe, constTube}
    ''' <summary>
    ''' Only the Pitot pipe-style list adds Duct.
    ''' </summary>
    Public constPipeStylePitotList() As String = {constPipe, constTube, constDuct}
    ''' <summary>
    ''' In Visual Basic, module constants can be used before the line that declares them, which is
    ''' why this refers to constants defined further down.
    ''' </summary>
    Public constMeterSupportList() As String = {constSingleSupport, constDoubleSupport}

    'Pipe Units list
    Public Const constInches = "in"
    Public Const constMillimeters = "mm"
    Public constPipeUnitsList() As String = {constInches, constMillimeters}

    Public Const constSingleSupport = "Single"
    Public Const constDoubleSupport = "Double"

    'Density list
    Public Const constDensityLBS = "lbm/ft3"
    Public Const constDensityKg = "kg/m3"
    Public constDensityUnitsList() As String = {constDensityLBS, constDensityKg}

    'Base Conditions
    Public constBaseConditions() As String = {constActualConditions, constStandardConditions, constNormalConditions}

    'Summary Strings
    Public Const constISO_SSL_Spec = "ISO 5167-4.  "
    Public Const constISO_SSM_Spec = "ISO 5167-3.  "

    'Base Conditions Contants
    Public Const constActualConditions = "Actual"
    Public Const constStandardConditions = "Standard"
    Public Const constNormalConditions = "Normal"

    'constants 
    Public constR0 As Single = 10.73159 'Universal gas constant(psia * ft3 / °R * lb mole )
    Public constMair As Single = 28.962479 'molecular weight of air (Kg/kg mole)


End Module
