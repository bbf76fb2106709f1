' Computes an inlet flow area for one flowing condition and caches it in Results(condition).Ain,
' so later instances only read the stored value through the Ain property. A duct uses its height
' times width. Any other pipe style uses a circle built from the Df value of LE_Calc_Df_Pipe.
' Every construction and property read counts against Results.CallTotalLimit, and a getter past
' the limit returns the Single default 0.
Option Explicit On
Option Infer Off

Public Class LE_Calc_Ain

    Private m_Ain As Object
    Private m_Condition As Condition

    Public ReadOnly Property Ain() As Single
        Get
            Results.CallTotal += 1
            If Results.CallTotal <= Results.CallTotalLimit Then
                If DEBUGFLAG Then Results.DebugAddEqOrder("Ain PROPERTY")
                Return Results(m_Condition).Ain
            End If
        End Get
    End Property
    Public Sub New(ByVal FlowingCondition As Condition)
        m_Condition = FlowingCondition
        If m_Condition = Condition.None Then Exit Sub

        Results.CallTotal += 1
        If Results.CallTotal <= Results.CallTotalLimit Then
            If DEBUGFLAG Then Results.DebugAddEqOrder("Ain New" & vbTab & CStr(m_Condition))
            ' A stored nonzero value is reused. A stored 0 counts as not yet computed, so a true
            ' zero area is recomputed on every construction.
            If Results(m_Condition).Ain <> 0 Then Exit Sub

            Calculate_Ain()

            Results(m_Condition).Ain = CSng(m_Ain)
        End If

    End Sub
    Private Sub Calculate_Ain()

        If FormVariables.PipeStyle = "Duct" Then

            Dim hd As Single
            Dim wd As Single

            hd = FormVariables.DuctH
            wd = FormVariables.DuctW

            ' Example: hd 12, wd 6 and C6() of 1 give 72/144 = 0.5.
            m_Ain = (hd * wd * C6() ^ 2) / 144

            If DEBUGFLAG Then Results.DebugListAdd("Ain", "3.7.1.2", m_Condition, "Ain Duct", CStr(m_Ain))
            If DEBUGFLAG Then Results.DebugListAdd("Ain", "3.7.1.2", m_Condition, "hd", CStr(hd))
            If DEBUGFLAG Then Results.DebugListAdd("Ain", "3.7.1.2", m_Condition, "wd", CStr(wd))
            If DEBUGFLAG Then Results.DebugListAdd("Ain", "3.7.1.2", m_Condition, "C6", CStr(C6()))

        Else

            Dim Df_Pipe As Single
            Dim DfPipeObject As LE_Calc_Df_Pipe
            DfPipeObject = New LE_Calc_Df_Pipe(m_Condition)

            Df_Pipe = DfPipeObject.Df

            ' This is the circle area pi·D²/4 over the same 144 divisor; Df_Pipe 12 with C6() of 1
            ' gives pi·144/576 ≈ 0.785.
            m_Ain = (Math.PI * Df_Pipe ^ 2 * C6() ^ 2) / (4 * 144)

            If DEBUGFLAG Then Results.DebugListAdd("Ain", "3.7.1.1", m_Condition, "Ain Pipe", CStr(m_Ain))
            If DEBUGFLAG Then Results.DebugListAdd("Ain", "3.7.1.1", m_Condition, "Df Pipe", CStr(Df_Pipe))
            If DEBUGFLAG Then Results.DebugListAdd("Ain", "3.7.1.1", m_Condition, "C6", CStr(C6()))

        End If

        If DEBUGFLAG Then Results.DebugListAddSpace()

    End Sub

End Class
