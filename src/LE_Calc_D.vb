' Works out the inner diameter D once per calculation run and caches it in Results.D, where zero
' means not yet calculated. Callers construct the class first, then read the D property, which
' returns the cached value. D comes from the pipe table lookup, a typed tube ID, or a
' round-equivalent of a rectangular duct, and the pipe table's units are set on the way.
Imports RenteRen.modPublic

Public Class LE_Calc_D

    Private m_D As Single

    '----------------------------------------------------------------------------
    'CONSTRUCTOR
    '----------------------------------------------------------------------------
    Public Sub New()

        ' A cached nonzero D returns here before the call counter is raised, so later
        ' constructions cost no call.
        If Results.D <> 0 Then Exit Sub

        '------------------------------------------------------------------------
        'CALC CONTROLS
        '------------------------------------------------------------------------
        Results.CallTotal += 1
        'For array errors
        If Results.CallTotal > Results.CallTotalLimit Then Exit Sub

        If DEBUGFLAG Then Results.DebugAddEqOrder("D New")

        'Check that D has not been calculated - calculate it
        If Results.D = 0 Then

            ' A result of zero is stored as zero, so the next construction calculates D again.
            Calculate_D()

            'Set result
            Results.D = m_D

        End If


    End Sub

    '----------------------------------------------------------------------------
    'PROPERTY
    '----------------------------------------------------------------------------
    Public ReadOnly Property D() As Single
        Get
            '------------------------------------------------------------------------
            'CALC CONTROLS
            '------------------------------------------------------------------------
            Results.CallTotal += 1
            'For array errors
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property

            If DEBUGFLAG Then Results.DebugAddEqOrder("D PROPERTY")

            ' Once the call limit is passed, the earlier Exit Property yields 0 instead of the
            ' cached D.
            Return Results.D

        End Get

    End Property

    '----------------------------------------------------------------------------
    'REGULAR FUNCTIONS
    '----------------------------------------------------------------------------
    Private Sub Calculate_D()

        'Set Pipe table inputs that do not have default values
        'This is the only place we set Units and style
        'This is the only place that we set PipeTable.Metric

        Select Case FormVariables.PipeUnits
            ' Units other than these two leave PipeTable.Metric as it was.
            Case "in"
                DB.PipeTable.Metric = False
            Case "mm"
                DB.PipeTable.Metric = True
        End Select

        ' A style other than these three leaves m_D at 0, so nothing is cached.
        Select Case FormVariables.PipeStyle

            Case "Pipe"
                ' Material, schedule and nominal size must all be set before GetPipeID reads them.
                DB.PipeTable.Material = FormVariables.PipeMaterial
                DB.PipeTable.Schedule = FormVariables.PipeSchedule
                DB.PipeTable.Nominal = FormVariables.PipeNominalSize
                m_D = DB.PipeTable.GetPipeID
                If DEBUGFLAG Then Results.DebugListAdd("D", "Pipe Table", Condition.All, "D - Pipe ID", m_D)

            Case "Tube/Custom Pipe"
                Dim TubeID As Single = FormVariables.TubeID
                m_D = TubeID
                If DEBUGFLAG Then Results.DebugListAdd("D", "3.3.1.1", Condition.All, "D - Tube ID", m_D)

            Case "Duct"
                Dim hd As Single = FormVariables.DuctH
                Dim wd As Single = FormVariables.DuctW
                ' Gives the circle with the duct's area, w*h = πD²/4; for example, w = 4 and h = π
                ' give sqrt(16) = 4.
                m_D = Math.Sqrt(4 * wd * hd / Math.PI)
                If DEBUGFLAG Then Results.DebugListAdd("D", "3.3.1.2", Condition.All, "D - Duct ID", m_D)
                If DEBUGFLAG Then Results.DebugListAdd("D", "3.3.1.2", Condition.All, "hd", hd)
                If DEBUGFLAG Then Results.DebugListAdd("D", "3.3.1.2", Condition.All, "wd", wd)

        End Select

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

End Class
