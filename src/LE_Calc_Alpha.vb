' Computes the thermal expansion factors for the pipe material and the primary element material at
' the temperature of one flowing condition. The results are cached in the shared Results store,
' keyed by that condition. The constructor and both properties add to Results.CallTotal and stop
' early once it passes Results.CallTotalLimit. A cached value is recomputed only while it is still
' zero. Calculate_Alpha converts the condition's temperature with ConvertToR and evaluates a cubic
' in that temperature, using coefficients that DB.PipeTable returns for each material.
Option Explicit On
Option Strict On
Public Class LE_Calc_Alpha
    ''' <summary>
    ''' Both values come from the latest Calculate_Alpha run on this instance, while
    ''' Results(m_Condition) holds the copy that the getters return.
    ''' </summary>
    Private m_AlphaPipe As Single
    Private m_AlphaPrimary As Single
    Private m_Condition As Condition
#Region " CTOR  "
    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition
        ' With Condition.None nothing is counted or cached, but m_Condition still keeps None for
        ' any later property read.
        If m_Condition = Condition.None Then Exit Sub
        Results.CallTotal += 1
        ' Once the shared call counter passes its limit, construction does no further work.
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("Alpha New" & vbTab & CInt(m_Condition))
        ' Or evaluates both tests, so if either value is zero, both are recomputed and both cached
        ' copies are overwritten.
        If Results(m_Condition).AlphaPipe = 0 Or Results(m_Condition).AlphaPrimary = 0 Then
            Calculate_Alpha()
            Results(m_Condition).AlphaPipe = m_AlphaPipe
            Results(m_Condition).AlphaPrimary = m_AlphaPrimary
        End If
    End Sub

#End Region
#Region "PROPERTIES"
    Public ReadOnly Property AlphaPipe() As Single
        Get
            Results.CallTotal += 1
            ' Exit Property in a getter returns the Single default, so a call past the limit
            ' yields 0.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("ALPHA PIPE PROPERTY")
            ' Calculate_Alpha computes both factors, but this getter stores only the pipe value;
            ' AlphaPrimary stays as it was in the cache.
            If Results(m_Condition).AlphaPipe = 0 Then
                Calculate_Alpha()
                Results(m_Condition).AlphaPipe = m_AlphaPipe
                Return m_AlphaPipe
            Else
                Return Results(m_Condition).AlphaPipe
            End If
        End Get
    End Property
    Public ReadOnly Property AlphaPrimary() As Single
        Get
            Results.CallTotal += 1
            ' As in AlphaPipe, a call past the limit returns 0, and only the primary value is
            ' written back here.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("ALPHA PRIMARY PROPERTY")
            If Results(m_Condition).AlphaPrimary = 0 Then
                Calculate_Alpha()
                Results(m_Condition).AlphaPrimary = m_AlphaPrimary
                Return m_AlphaPrimary
            Else
                Return Results(m_Condition).AlphaPrimary
            End If
        End Get
    End Property
#End Region
#Region "FUNCTIONS"
    Private Sub Calculate_Alpha()
        Dim A, B, C, D As Single
        Dim tfR As Single
        Dim strMaterial As String = ""

        '******************************************************************
        ' Set the Reference temperature.
        '******************************************************************
        Select Case m_Condition
            ' Any condition not listed leaves tfR at 0, so each polynomial below reduces to its A
            ' coefficient.
            Case Condition.Min
                tfR = ConvertToR(FormVariables.TemperatureMin)
            Case Condition.Norm
                tfR = ConvertToR(FormVariables.TemperatureNorm)
            Case Condition.Max
                tfR = ConvertToR(FormVariables.TemperatureMax)
        End Select
        '******************************************************************
        ' Pipe material.
        '******************************************************************
        strMaterial = FormVariables.PipeMaterial
        '******************************************************************
        ' Get values from DB if a material other than OTHER
        '******************************************************************
        ' The material check ignores case through UCase. OTHER with a nonzero custom factor skips
        ' the lookup and leaves m_AlphaPipe unchanged.
        If UCase(strMaterial) <> "OTHER" Or (UCase(strMaterial) = "OTHER" And FormVariables.CustomPIPE_MaterialThermalExpFactor = 0) Then
            ' Material must be set before the four Get calls, because they read the coefficients
            ' of whatever material DB.PipeTable currently holds.
            DB.PipeTable.Material = strMaterial
            A = DB.PipeTable.GetMaterialA
            B = DB.PipeTable.GetMaterialB
            C = DB.PipeTable.GetMaterialC
            D = DB.PipeTable.GetMaterialD
            ' For example, with tfR = 500, A = 1, B = 0.01 and C = D = 0, the result is 1 +
            ' 0.01·500 = 6. The ^ powers are computed in Double, and CSng narrows the sum.
            m_AlphaPipe = CSng(A + B * tfR + C * tfR ^ 2 + D * tfR ^ 3)
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "Alpha Pipe", CStr(m_AlphaPipe))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "A Pipe", CStr(A))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "B Pipe", CStr(B))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "C Pipe", CStr(C))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "D Pipe", CStr(D))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "tfR", CStr(tfR))
            If DEBUGFLAG Then Results.DebugListAddSpace()
        End If
        '******************************************************************
        ' Primary Material.
        '******************************************************************
        strMaterial = FormVariables.PrimaryMaterial
        '******************************************************************
        ' Get values from DB if a material other than OTHER
        '******************************************************************
        If UCase(strMaterial) <> "OTHER" Or (UCase(strMaterial) = "OTHER" And FormVariables.CustomPRIMARY_MaterialThermalExpFactor = 0) Then
            ' The same DB.PipeTable object is reused, so setting the primary material here
            ' replaces the pipe material selected above.
            DB.PipeTable.Material = strMaterial
            A = DB.PipeTable.GetMaterialA
            B = DB.PipeTable.GetMaterialB
            C = DB.PipeTable.GetMaterialC
            D = DB.PipeTable.GetMaterialD
            m_AlphaPrimary = CSng(A + B * tfR + C * tfR ^ 2 + D * tfR ^ 3)
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "Alpha Primary", CStr(m_AlphaPrimary))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "A Primary", CStr(A))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "B Primary", CStr(B))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "C Primary", CStr(C))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "D Primary", CStr(D))
            If DEBUGFLAG Then Results.DebugListAdd("Alpha", "8.1.1", m_Condition, "tfR", CStr(tfR))
            If DEBUGFLAG Then Results.DebugListAddSpace()
        End If
    End Sub
#End Region
End Class
