Imports RenteRen.modPublic
''' <summary>
''' Works out the diameter ratio (beta) once per calculation and keeps it in Results.Beta, where 0
''' means not yet worked out.
''' </summary>
Public Class LE_Calc_Beta 'Calculated Beta 3 x 2
	Private m_Beta As Single 'Beta / K (dimensionless)


	'Constructor
	Sub New()
		'Only calculate if does not exist
		If Results.Beta = 0 Then
			' Every construction counts toward CallTotal; past CallTotalLimit nothing is
			' calculated.
			Results.CallTotal += 1
			If Results.CallTotal <= Results.CallTotalLimit Then
				If DEBUGFLAG Then Results.DebugAddEqOrder("Beta New")

				If Results.Beta = 0 Then
					' An invalid result is stored as 0, so the next construction tries the
					' calculation again.
					Calculate_Beta()
					'check  - make sure its not zero or negtive
					If Not IsValidNumber(m_Beta) Then m_Beta = 0
					'now save it to keep
					Results.Beta = m_Beta
				End If
			End If
		End If
	End Sub

#Region "Properties"
	Public ReadOnly Property Beta As Single
		Get
			' Property reads also count; past the limit the Get ends without Return, so it yields
			' 0.
			Results.CallTotal += 1
			If Results.CallTotal <= Results.CallTotalLimit Then

				If DEBUGFLAG Then Results.DebugAddEqOrder("BETA PROPERTY")
				' Only returns the stored value and never recalculates.
				Return Results.Beta
			End If
		End Get
	End Property
#End Region

#Region "Calculate"
	Private Sub Calculate_Beta()
		'order of equation:
		'3.4.1 - exact Venturi sizing : d = D / Beta
		'3.4.2 - Venturi drill : d = K1 * 5sqrt(L1^4 + L2^4)
		'3.4.3 - Pitot Tube : Beta = ????


		Select Case FormVariables.MeterType

#Region "Venturi"

			Case "Venturi"
#Region "Beta Standard"
				Select Case FormVariables.MeterBeta

					Case "(V-10)" '(In the 'Beta' textbox on the ‘B’ Factors sheet, enter 'V-10')
						If Not DB.BetaTable Is Nothing Then
							' Falls back to the last table row when the nominal pipe size has no
							' row; otherwise the first matching row wins.
							m_Beta = DB.BetaTable(DB.BetaTable.GetUpperBound(0)).v10
							For n As Integer = 0 To DB.BetaTable.GetUpperBound(0)
								If FormVariables.PipeNominalSize = DB.BetaTable(n).Size Then
									m_Beta = DB.BetaTable(n).v10
									Exit For
								End If
							Next
						End If

					Case "(V-20)" ' Venturi betas
						If Not DB.BetaTable Is Nothing Then
							m_Beta = DB.BetaTable(DB.BetaTable.GetUpperBound(0)).v20 'just default so its has something to show
							For n As Integer = 0 To DB.BetaTable.GetUpperBound(0)
								If FormVariables.PipeNominalSize = DB.BetaTable(n).Size Then
									m_Beta = DB.BetaTable(n).v20
									Exit For
								End If
							Next
						End If

					Case "(V-38)" ' Venturi betas
						If Not DB.BetaTable Is Nothing Then
							m_Beta = DB.BetaTable(DB.BetaTable.GetUpperBound(0)).v38 'just default so its has something to show
							For n As Integer = 0 To DB.BetaTable.GetUpperBound(0)
								If FormVariables.PipeNominalSize = DB.BetaTable(n).Size Then
									m_Beta = DB.BetaTable(n).v38
									Exit For
								End If
							Next
						End If
					Case "(V-65)" ' Venturi betas
						If Not DB.BetaTable Is Nothing Then
							m_Beta = DB.BetaTable(DB.BetaTable.GetUpperBound(0)).v65 'just default so its has something to show
							For n As Integer = 0 To DB.BetaTable.GetUpperBound(0)
								If FormVariables.PipeNominalSize = DB.BetaTable(n).Size Then
									m_Beta = DB.BetaTable(n).v65
									Exit For
								End If
							Next
						End If
					' SSL and SSM labels share the fixed ratio shown at the start of the label.
					Case "0.35 (SSL-1)", "0.35 (SSM-1)" ' Seperator Diameter ratio
						m_Beta = 0.35
					Case "0.49 (SSL-2)", "0.49 (SSM-2)" ' Seperator Diameter ratio
						m_Beta = 0.49
					Case "0.63 (SSL-3)", "0.63 (SSM-3)" ' Seperator Diameter ratio
						m_Beta = 0.63
					Case "0.75 (SSL-4)", "0.75 (SSM-4)" ' Seperator Diameter ratio
						m_Beta = 0.75
					Case "Custom"
						' Val reads only the leading number, so text that does not start with a
						' number gives 0.
						m_Beta = Val(FormVariables.MeterBetaCustom)
				End Select
#End Region
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "DB Table", Condition.None, "Venturi Beta", m_Beta)

			Case "Venturi Exact Sizing"
				'order of equation:
				'3.4.1 - exact Venturi sizing : d = D / Beta
				'3.4.2 - Venturi drill : d = K1 * 5sqrt(L1^4 + L2^4)
				'Equation 3.4.3
				'Steps:
				'3.4.1 - exact Venturi sizing : d = D / Beta
				'd = D / beta
				Dim DObject As New LE_Calc_D  ' only used for Venturi Exact Sizing
				' Beta = bore / pipe, e.g. d = 2.0 and D = 4.0 give 0.5.
				Dim D As Single = DObject.D
				Dim DiameterObject As New LE_Calc_diameter(Condition.Norm)
				Dim d_Bore As Single = DiameterObject.d
				'Venturi Exact SizingBeta
				m_Beta = d_Bore / D

				' Only this meter type also sets Results.BetaFinal.
				Results.BetaFinal = m_Beta

				If DEBUGFLAG Then Results.DebugListAdd("Beta", "3.4.1", Condition.None, "Beta - Venturi Exact Sizing", m_Beta)
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "3.4.1", Condition.None, "d", d_Bore)
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "3.4.1", Condition.None, "D - Pipe", D)

#End Region

#Region "Pitot Tube"
			Case "Pitot Tube"
				'order of equation:
				'3.4.3 - Beta : Beta = sqrt(1.2732395447*(daKp/D))
				'Step 1:  Beta = sqrt(1.2732395447*(daKp/D))
				' The equation for D is shown in Section 3.2 (see Equation 3.2.2)

				Dim DObject As New LE_Calc_D 'Pitot 
				Dim D As Single = DObject.D

				Dim PitotType As String = ""
				Dim PitotSize As String = ""
				' da stays 0 when no table row matches both type and size, which makes beta 0.
				' Beta = sqrt(4/pi * da / (D * C6)), e.g. da = 1, D = 4, C6 = 1 gives about 0.564.
				Dim da As Single
				Dim C6 As Single

				'setup data search
				Select Case FormVariables.MeterSeries
					' Round sensors are looked up as ANNULAR and AYR / ARYSS as ELLIPSE; other
					' series leave the type empty.
					Case "Ellipse" : PitotType = "ELLIPSE"
						'special case: we nomially would skip the search all together, this will search for the special case for Ellipse: 'Ref List
					Case "Round" : PitotType = "ANNULAR"
					Case "AYR / ARYSS" : PitotType = "ELLIPSE"
					Case Else

				End Select

				Select Case FormVariables.MeterSensorSize
					Case "1/2"" (12mm)" : PitotSize = "s1/2"
					Case "7/8"" (22mm)" : PitotSize = "s7/8"
					Case "1 1/4"" (32mm)"
						If FormVariables.MeterSeries = "AYR / ARYSS" Then
							'special case: we nomially would skip the search all together, we need to dertemin if the siz is ICS , if > 10" or 250 mm then a2 else a1
							' ICS = or > than 10 in.  f >= 10 in then we use AYR2 or else AYR1 . On the mm , its >= 250 mm 
							'special case: we nomially would skip the search all together: if ICS = then Type = AYR1 or if ICS > 10 then AYR2 ( user must be choose this option )
							' ICS = or > than 10 in.  f >= 10 in then we use AYR2 or else AYR1 . On the mm , its >= 250 mm 

							Dim Ayr_Ayrss_Application_limit As Single
							' Sizes at or above 10 in or 250 mm use AYR2. Any other unit leaves
							' the threshold at 0, so a non-negative numeric size picks AYR2.
							Select Case FormVariables.PipeUnits
								Case "in"
									Ayr_Ayrss_Application_limit = 10
								Case "mm"
									Ayr_Ayrss_Application_limit = 250
							End Select

							PitotSize = "AYR1"
							' A non-numeric nominal size keeps AYR1.
							If IsNumeric(FormVariables.PipeNominalSize) Then
								If FormVariables.PipeNominalSize < Ayr_Ayrss_Application_limit Then
									PitotSize = "AYR1"
								Else
									PitotSize = "AYR2"
								End If
							End If


						Else
							PitotSize = "s1 1/4"
						End If
					Case "2 1/4"" (57mm)" : PitotSize = "s2 1/4"
					Case "5/16"" (8mm)" : PitotSize = "s5/16"
					Case "3/8"" (9mm)" : PitotSize = "s3/8"
					Case "1"" (25mm)" : PitotSize = "s1"
					Case Else

				End Select

				'Search for the pitot properties
				If Not DB.PitotProperties Is Nothing Then
					For i As Integer = 0 To DB.PitotProperties.GetUpperBound(0)
						If PitotType = DB.PitotProperties(i).Type And PitotSize = DB.PitotProperties(i).Size Then
							'da comes from the table
							da = DB.PitotProperties(i).Kp_Diameter
							Exit For
						End If
					Next
				End If

				'Equation for C6 
				' C6 is described in Volume 4
				C6 = mod_C_conversions.C6()

				'Final equation for beta:
				m_Beta = Math.Sqrt(1.2732395447351628 * (da / (D * C6)))
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "3.4.3", Condition.None, "Beta - Pitot Tube", m_Beta)
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "3.4.3", Condition.None, "da", da)
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "3.4.3", Condition.None, "D", D)
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "3.4.3", Condition.None, "C6", C6)
#End Region

#Region "Coin Segmented Wedge"
			Case "Coin Segmented Wedge"
				Dim Rw As Single
				Select Case FormVariables.MeterBeta
					Case "Coin-1 (R=0.2)"
						Rw = 0.2
					Case "Coin-2 (R=0.3)"
						Rw = 0.3
					Case "Coin-3 (R=0.4)"
						Rw = 0.4
					Case "Coin-4 (R=0.5)"
						Rw = 0.5
					Case "Coin-5 (R=0.6)"
						Rw = 0.6
					Case "Coin-6 (R=0.7)"
						Rw = 0.7
				End Select

				' 0.3183... is 1/pi. Rw = 0.5 gives sqrt(0.5) = 0.707. A label not listed leaves
				' Rw at 0, so beta is 0.
				m_Beta = Math.Sqrt(0.3183098861837907 * (Math.Acos(1 - 2 * Rw) - 2 * (1 - 2 * Rw) * Math.Sqrt(Rw - Math.Pow(Rw, 2))))
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "3.4.2.3", Condition.None, "Beta - Coin", m_Beta)
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "3.4.2.3", Condition.None, "Rw", Rw)

			Case "Coin Exact Sizing"
#End Region

#Region "Gemini"
			Case "Gemini"
				Select Case FormVariables.MeterBeta
					' The label digit is tenths of beta, e.g. "-4" is 0.4.
					Case "-4" ' Seperator Diameter ratio
						m_Beta = 0.4
					Case "-5" ' Seperator Diameter ratio
						m_Beta = 0.5
					Case "-6" ' Seperator Diameter ratio
						m_Beta = 0.6
					Case "-7" ' Seperator Diameter ratio
						m_Beta = 0.7
					Case "-8" ' Seperator Diameter ratio
						m_Beta = 0.8
					Case "Custom"
						m_Beta = Val(FormVariables.MeterBetaCustom)
				End Select
				If DEBUGFLAG Then Results.DebugListAdd("Beta", "DB Table", Condition.None, "Gemini Beta", m_Beta)
#End Region

		End Select


		' Blank line in the debug list separates this calculation from the next.
		If DEBUGFLAG Then Results.DebugListAddSpace()
	End Sub

#End Region

End Class
