' Computes an adjusted primary-element diameter for one flowing condition and caches it as
' df_Orifice in the shared Results entry. The constructor computes only when the stored value is
' 0, and the df property just reads the cache. Calculate_df picks a method by
' FormVariables.MeterType. Pitot sensors look up a diameter in DB.PitotProperties, Venturi and
' Gemini scale the diameter from LE_Calc_diameter, and the exact-sizing types multiply Betaf by
' the corrected pipe diameter from LE_Calc_Df_Pipe. Meter types that are not listed leave the
' result at 0.
Imports RenteRen.modPublic

''' <summary>
'''    The Actual Pipe Independent of Temperature for Correction
'''    Corrected to operating Temperature
'''    Root Temperature * Expansion Coefficient of pipe material
'''    [All Calcs]
''' </summary>
''' <remarks></remarks>
Public Class LE_Calc_df_orifice

    ''' <summary>
    '''    Actual Pipe Diameter for Deltah
    ''' </summary>
    ''' <remarks></remarks>
    Private m_df As Single

    Private m_Condition As modPublic.Condition

    Public Sub New(ByVal FlowingCondition As Condition)

        Me.m_Condition = FlowingCondition

        If Me.m_Condition <> modPublic.Condition.None Then

            Results.CallTotal += 1
            If Results.CallTotal > Results.CallTotalLimit Then Exit Sub
            If DEBUGFLAG Then Results.DebugAddEqOrder("df New" & vbTab & Me.m_Condition)
            ' A stored 0 counts as not yet computed, since Nothing for a Single is 0.
            If Results(Me.m_Condition).df_Orifice = Nothing Then
                Calculate_df()

                Results(Me.m_Condition).df_Orifice = Me.m_df

            End If
        End If

    End Sub

    Public ReadOnly Property df() As Single
        Get
            Results.CallTotal += 1
            ' Beyond the shared call limit, the getter returns 0.
            If Results.CallTotal > Results.CallTotalLimit Then Exit Property
            If DEBUGFLAG Then Results.DebugAddEqOrder("df PROPERTY")

            df = Results(Me.m_Condition).df_Orifice
        End Get

    End Property

    ''' <summary>
    '''    Calculate Actual Pipe Diameter for Deltah
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Calculate_df()

        Select Case FormVariables.MeterType

            ' The pitot diameter comes from a table keyed by a sensor type string and a size
            ' string, both built below from the form selections, and is then scaled by
            ' Fad_Primary.
            Case "Pitot Tube"
                Dim FaD As New LE_Calc_Fa(Me.m_Condition)
                Dim fad_single As Single = FaD.Fad_Primary

                Dim Actual As New LE_Calc_D() 'Result In = PipeUnits
                Dim D_Single As Single = Actual.D

                '*********************************
                Dim MeterSensorSeries As String = ""
                Dim MeterSensorSize As String = ""

                ' Round maps to the ANNULAR table type, while both Ellipse and AYR / ARYSS map to
                ' ELLIPSE. An unlisted series leaves the type key as an empty string.
                Select Case FormVariables.MeterSeries

                    Case "Ellipse"
                        MeterSensorSeries = "ELLIPSE"


                    Case "Round"
                        MeterSensorSeries = "ANNULAR"


                    Case "AYR / ARYSS"
                        MeterSensorSeries = "ELLIPSE"

                End Select

                '*********************************
                Dim CritDim As Single

                ' Size keys are the short "s" forms used in the table, except 1 1/4" on AYR /
                ' ARYSS, which splits into two table sizes by pipe size.
                Select Case FormVariables.MeterSensorSize
                    Case "1/2"" (12mm)"
                        MeterSensorSize = "s1/2"

                    Case "7/8"" (22mm)"
                        MeterSensorSize = "s7/8"

                    Case "1 1/4"" (32mm)"
                        ' CritDim is the pipe-size threshold in the form's pipe units: 10 for in
                        ' and 250 for mm. For any other unit it stays 0, which sends every numeric
                        ' size to AYR2.
                        If FormVariables.MeterSeries = "AYR / ARYSS" Then
                            Select Case FormVariables.PipeUnits
                                Case "in"
                                    CritDim = 10

                                Case "mm"
                                    CritDim = 250

                            End Select

                            MeterSensorSize = "AYR1"

                            ' A non-numeric nominal size keeps AYR1. Example in inches: a nominal
                            ' size of 8 is below 10 and gives AYR1, while 12 gives AYR2.
                            If IsNumeric(FormVariables.PipeNominalSize) Then
                                If FormVariables.PipeNominalSize < CritDim Then
                                    MeterSensorSize = "AYR1"
                                Else
                                    MeterSensorSize = "AYR2"
                                End If
                            End If

                        Else
                            MeterSensorSize = "s1 1/4"
                        End If



                    Case "2 1/4"" (57mm)"
                        MeterSensorSize = "s2 1/4"

                    Case "5/16"" (8mm)"
                        MeterSensorSize = "s5/16"

                    Case "3/8"" (9mm)"
                        MeterSensorSize = "s3/8"

                    Case "1"" (25mm)"
                        MeterSensorSize = "s1"

                End Select

                Dim dpitot As Single
                Dim i As Integer

                ' The first row whose type and size both match supplies the diameter, and the GoTo
                ' leaves the loop at that point. With no table or no match, dpitot stays 0, which
                ' makes df 0.
                If DB.PitotProperties IsNot Nothing Then

                    For i = 0 To DB.PitotProperties.GetUpperBound(0)

                        If MeterSensorSeries = DB.PitotProperties(i).Type And MeterSensorSize = DB.PitotProperties(i).Size Then
                            dpitot = DB.PitotProperties(i).Kp_Diameter
                            GoTo 20
                        End If

                    Next i
                End If

20:             Me.m_df = dpitot * fad_single


                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.6", Me.m_Condition, "df - Pitot Orifice Diameter Adjusted", Me.m_df)
                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.6", Me.m_Condition, "da", dpitot)
                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.6", Me.m_Condition, "Fad", fad_single)
            Case "Venturi"

                Dim FaD As New LE_Calc_Fa(Me.m_Condition)
                Dim fad_single As Single = FaD.Fad_Primary 'Result DimLess

                Dim diameterCalc As New LE_Calc_diameter(m_Condition)
                Dim dActual As Single = diameterCalc.d

                ' Example: d 2.0 with Fad 1.002 gives 2.004.
                Me.m_df = dActual * fad_single 'Result In = PipeUnits

                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.2", Me.m_Condition, "df - Venturi Width Adjusted", Me.m_df)
                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.2", Me.m_Condition, "d", dActual)
                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.2", Me.m_Condition, "Fad", fad_single)

            ' These types derive the diameter from the corrected pipe diameter and the beta ratio
            ' rather than from a looked-up diameter, so no Fad factor is applied here.
            Case "Venturi Exact Sizing", "Coin Exact Sizing", "Coin Segmented Wedge" 'NOT "Orifice Exact Sizing"

                ' Constructing this fills the Df_Pipe cache for the same condition if that entry
                ' is empty.
                Dim df_Pipe As New LE_Calc_Df_Pipe(Me.m_Condition)
                Dim df_Pipe_Single As Single = df_Pipe.Df

                ' Example: Df 4.026 and Betaf 0.5 give df = 2.013.
                Dim Betaf As New LE_Calc_Betaf(Me.m_Condition)
                Dim Betaf_Single As Single = Betaf.Betaf 'Result In = PipeUnits
                'Calculations for only Venturi "Exact Sizing" not Orifice

                Me.m_df = Betaf_Single * df_Pipe_Single 'Result In = PipeUnits

                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.1", Me.m_Condition, "df - Venturi/Coin Exact Size Adjusted", Me.m_df)
                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.1", Me.m_Condition, "Betaf", Betaf_Single)
                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.1", Me.m_Condition, "Df", df_Pipe_Single)

            ' Gemini uses the same d * Fad computation as Venturi and differs only in its debug
            ' section label.
            Case "Gemini"

                Dim FaD As New LE_Calc_Fa(Me.m_Condition)
                Dim fad_single As Single = FaD.Fad_Primary 'Result DimLess

                Dim diameterCalc As New LE_Calc_diameter(m_Condition)
                Dim dActual As Single = diameterCalc.d

                Me.m_df = dActual * fad_single 'Result In = PipeUnits

                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.4", Me.m_Condition, "df - Venturi Width Adjusted", Me.m_df)
                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.4", Me.m_Condition, "d", dActual)
                If DEBUGFLAG Then Results.DebugListAdd("df Orifice", "3.2.1.4", Me.m_Condition, "Fad", fad_single)

        End Select
        If DEBUGFLAG Then Results.DebugListAddSpace()
    End Sub

End Class
