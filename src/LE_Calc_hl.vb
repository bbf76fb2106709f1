''' <summary>
''' Computes head loss for one flowing condition, returning 0 as soon as the condition's flow input
''' is zero. Pitot tubes use a KL coefficient looked up from DB.PitotProperties by probe type and
''' sensor size, divided by Df and scaled by the condition's differential pressure. Every other
''' meter type uses a quadratic in Betaf with A, B and C coefficients from DB.NonPitotProperties,
''' scaled by hw. The constructor fills the Results slot when it is empty and then recomputes into
''' m_hl in any case, and the hl property returns m_hl rather than the cached slot.
''' </summary>
Public Class LE_Calc_hl
    Private m_hl As Single
    Private m_Condition As Condition
    Private m_A, m_B, m_C As Single

    Public Sub New(ByVal FlowingCondition As Condition)

        m_Condition = FlowingCondition  'Set the condition

        ' With None the constructor returns before any calculation, so hl reads 0.
        If m_Condition = Condition.None Then Exit Sub

        'HOOK
        Results.CallTotal += 1
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
        If DEBUGFLAG Then Results.DebugAddEqOrder("hl New" & vbTab & CInt(m_Condition))
        ' Nothing equals 0 for a Single, so a cached 0 is treated as empty and written again.
        If Results(m_Condition).hl = Nothing Then
            Calculate_hl()
            Results(m_Condition).hl = m_hl
        End If

        ' This runs whatever the cache held, so once past the None and call-limit checks, m_hl,
        ' which the property returns, is freshly computed.
        Calculate_hl()

    End Sub

    Public ReadOnly Property hl() As Single
        Get
            'HOOK
            Results.CallTotal += 1
            ' Past the call limit the property exits and returns 0 instead of m_hl.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("hl PROPERTY")
            Return m_hl
        End Get
    End Property

    Private Sub Calculate_hl()

        'CHECK FOR ZERO FLOW
        If CheckZeroFlowInput(m_Condition) Then
            m_hl = 0
            Exit Sub
        End If

        Select Case FormVariables.MeterType

            'PITOT HL
            Case "Pitot Tube"

                Dim Df = (New LE_Calc_Df_Pipe(m_Condition)).Df
                Dim hw As Single
                ' A condition other than Min, Norm or Max leaves hw at 0 and therefore hl at 0.
                Select Case m_Condition
                    Case Condition.Min : hw = FormVariables.DPmin
                    Case Condition.Norm : hw = FormVariables.DPnorm
                    Case Condition.Max : hw = FormVariables.DPmax
                End Select

                ' Example: KL 0.5, Df 2 and hw 100 give hl = (0.5 / 2) × 100 = 25; KL is evaluated
                ' again for the debug line below, repeating the lookup.
                m_hl = ((KL() / Df) * hw)
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.2.1", m_Condition, "hl - Pitot Tube", CStr(m_hl))
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.2.1", m_Condition, "KL", CStr(KL()))
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.2.1", m_Condition, "Df", CStr(Df))
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.2.1", m_Condition, "hw", CStr(hw))
                If DEBUGFLAG Then Results.DebugListAddSpace()

            Case Else

                Dim hw = (New LE_Calc_hw(m_Condition)).hw
                Dim Betaf = (New LE_Calc_Betaf(m_Condition)).Betaf

                'Find a,b,c
                FindABC()
                ' Example: A 0.9, B −0.2, C −0.5 and Betaf 0.5 give 0.9 − 0.1 − 0.125 = 0.675, so
                ' hw 100 yields hl 67.5.
                m_hl = (m_A + (m_B * Betaf) + (m_C * (Betaf ^ 2))) * hw
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.1.1", m_Condition, "hl - Non-Pitot Tube", CStr(m_hl))
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.1.1", m_Condition, "A", CStr(m_A))
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.1.1", m_Condition, "B", CStr(m_B))
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.1.1", m_Condition, "C", CStr(m_C))
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.1.1", m_Condition, "Beta", CStr(Betaf))
                If DEBUGFLAG Then Results.DebugListAdd("hl", "13.1.1", m_Condition, "Hw", CStr(hw))
                If DEBUGFLAG Then Results.DebugListAddSpace()

        End Select
    End Sub

    ''' <summary>
    ''' Builds the PitotType and PitotSize keys from the form selections and returns PPL_K from the
    ''' first DB.PitotProperties row matching both. An unlisted series or sensor size, a missing
    ''' table or no matching row returns 0, which makes hl 0.
    ''' </summary>
    Private Function KL() As Single

        'iNITIALIZE variables
        Dim PitotType As String = ""
        Dim PitotSize As String = ""

        Dim KlValue As Single  'PPL_Kl

        'Get Pipe Size
        Dim D = (New LE_Calc_D()).D

        'Find pitot type
        Select Case FormVariables.MeterSeries
            Case "Ellipse" : PitotType = "ELLIPSE"
            Case "Round" : PitotType = "ANNULAR"
            Case "AYR / ARYSS" : PitotType = "ELLIPSE"
        End Select

        'Find Pitot Size
        Select Case FormVariables.MeterSensorSize

            'RMR/RBR diameter ratio is 7/8 (22mm)
            Case "1/2"" (12mm)" : PitotSize = "s1/2"
            Case "7/8"" (22mm)" : PitotSize = "s7/8"
                'SBLV/LBLV diameter ratio is 1-1/4
            Case "1 1/4"" (32mm)"
                'AYR threshold for AYR1/AYR2 limiting port selection
                If FormVariables.MeterSeries <> "AYR / ARYSS" Then
                    PitotSize = "s1 1/4"
                Else 'ARYSS
                    Dim AyrSizeLimit As Single
                    ' The limit is 10 for inches and 250 for millimetres; any other unit leaves it
                    ' at 0, so any numeric size of 0 or more selects AYR2.
                    Select Case FormVariables.PipeUnits
                        Case "in" : AyrSizeLimit = 10
                        Case "mm" : AyrSizeLimit = 250
                    End Select
                    PitotSize = "AYR1"
                    'NOTE: If Pipe is not numeric, then choose "AYR1" size
                    If IsNumeric(FormVariables.PipeNominalSize) Then
                        ' Example: an 8 in pipe is below 10 and keeps AYR1, while a 12 in pipe
                        ' gets AYR2.
                        If CDbl(FormVariables.PipeNominalSize) < AyrSizeLimit Then PitotSize = "AYR1" Else PitotSize = "AYR2"
                    End If
                End If
                'AMAX diameter ratio is 2-1/4
            Case "2 1/4"" (57mm)" : PitotSize = "s2 1/4"
            Case "5/16"" (8mm)" : PitotSize = "s5/16"
            Case "3/8"" (9mm)" : PitotSize = "s3/8"
            Case "1"" (25mm)" : PitotSize = "s1"
        End Select

        'Get KL
        If Not DB.PitotProperties Is Nothing Then
            For i = 0 To DB.PitotProperties.GetUpperBound(0)
                If PitotType = DB.PitotProperties(i).Type _
                    And PitotSize = DB.PitotProperties(i).Size Then
                    KlValue = DB.PitotProperties(i).PPL_K
                    Exit For
                End If
            Next
        End If

        'INFO
        If DEBUGFLAG Then Results.DebugListAdd("hl", "Info", m_Condition, "Pitot Type", PitotType)
        If DEBUGFLAG Then Results.DebugListAdd("hl", "Info", m_Condition, "Pitot Size", PitotSize)
        If DEBUGFLAG Then Results.DebugListAddSpace()

        Return KlValue
    End Function

    ''' <summary>
    ''' Sets m_A, m_B and m_C from the first DB.NonPitotProperties row whose Name matches the series
    ''' key. With no match or no table they keep their prior values, which start at 0 and so make hl
    ''' 0.
    ''' </summary>
    Private Sub FindABC()

        'iNITIALIZE variables
        Dim NonPitotType As String = ""

        'Get Pipe Size
        Dim D = (New LE_Calc_D()).D

        'Find Non-pitot type
        Select Case FormVariables.MeterSeries
            Case "Low Loss (V/LPL)" : NonPitotType = "LPL"
            Case "Classical (SSL)" : NonPitotType = "SSL"
            Case "Nozzle (SSM)" : NonPitotType = "SSM"
            Case "Standard" : NonPitotType = "COIN"
            Case "Remote Seals" : NonPitotType = "COIN"
            Case "CV" : NonPitotType = "CV"
            Case "V-Brass" : NonPitotType = "V Brass"
            Case "Gemini" : NonPitotType = "Gemini"
        End Select

        'Get A, B, C
        If Not DB.NonPitotProperties Is Nothing Then
            For i = 0 To DB.NonPitotProperties.GetUpperBound(0)
                If DB.NonPitotProperties(i).Name = NonPitotType Then
                    m_A = DB.NonPitotProperties(i).PPL_A
                    m_B = DB.NonPitotProperties(i).PPL_B
                    m_C = DB.NonPitotProperties(i).PPL_C
                    Exit Sub
                End If
            Next
        End If
    End Sub

End Class
