''' <summary>
''' Holds report values as plain public strings grouped by section, with no logic of its own:
''' general, meter, pipe, constant and base groups, per-condition Min, Norm and Max rows, units,
''' other-DP entries, warnings and the Z calculation type. Since every field is text, any number has
''' to be formatted before it is stored here.
''' </summary>
Public Class clsPDFvariables

    Public Version As String
    Public Header As String

    Public General0 As String
    Public General1 As String
    Public General2 As String
    Public General3 As String
    Public General4 As String
    Public General5 As String
    Public General6 As String

    Public Meter0 As String
    Public Meter1 As String
    Public Meter2 As String
    Public Meter3 As String
    Public Meter4 As String
    Public Meter5 As String
    Public Meter6 As String

    Public Pipe0 As String
    Public Pipe1 As String
    Public Pipe2 As String
    Public Pipe3 As String
    Public Pipe4 As String
    Public Pipe5 As String
    Public Pipe6 As String

    Public ConstValue0 As String
    Public ConstValue1 As String
    Public ConstValue2 As String
    Public ConstValue3 As String
    Public ConstValue4 As String
    Public ConstValue5 As String

    ''' <summary>
    ''' The base group runs from 0 to 10, eleven fields.
    ''' </summary>
    Public Base0 As String
    Public Base1 As String
    Public Base2 As String
    Public Base3 As String
    Public Base4 As String
    Public Base5 As String
    Public Base6 As String
    Public Base7 As String
    Public Base8 As String
    Public Base9 As String
    Public Base10 As String

    Public PPL As String

    ''' <summary>
    ''' Min, Norm, Max and Units each run from 0 to 14, fifteen fields per group.
    ''' </summary>
    Public Min0 As String
    Public Min1 As String
    Public Min2 As String
    Public Min3 As String
    Public Min4 As String
    Public Min5 As String
    Public Min6 As String
    Public Min7 As String
    Public Min8 As String
    Public Min9 As String
    Public Min10 As String
    Public Min11 As String
    Public Min12 As String
    Public Min13 As String
    Public Min14 As String

    Public Norm0 As String
    Public Norm1 As String
    Public Norm2 As String
    Public Norm3 As String
    Public Norm4 As String
    Public Norm5 As String
    Public Norm6 As String
    Public Norm7 As String
    Public Norm8 As String
    Public Norm9 As String
    Public Norm10 As String
    Public Norm11 As String
    Public Norm12 As String
    Public Norm13 As String
    Public Norm14 As String

    Public Max0 As String
    Public Max1 As String
    Public Max2 As String
    Public Max3 As String
    Public Max4 As String
    Public Max5 As String
    Public Max6 As String
    Public Max7 As String
    Public Max8 As String
    Public Max9 As String
    Public Max10 As String
    Public Max11 As String
    Public Max12 As String
    Public Max13 As String
    Public Max14 As String

    ''' <summary>
    ''' These share names with the other-DP fields of clsFormVariables but store each one as text,
    ''' including the display flag that is Boolean there.
    ''' </summary>
    Public OtherDP1 As String
    Public OtherDP2 As String
    Public OtherDP3 As String
    Public OtherDPCondition As String
    Public OtherDPdisplayOnReport As String

    Public Units0 As String
    Public Units1 As String
    Public Units2 As String
    Public Units3 As String
    Public Units4 As String
    Public Units5 As String
    Public Units6 As String
    Public Units7 As String
    Public Units8 As String
    Public Units9 As String
    Public Units10 As String
    Public Units11 As String
    Public Units12 As String
    Public Units13 As String
    Public Units14 As String

    ''' <summary>
    ''' A single string, so more than one warning has to be joined into it.
    ''' </summary>
    Public Warnings As String

    ''' <summary>
    ''' Stored as text, whereas clsFormVariables keeps its Z method as a Z_CalcMethod value.
    ''' </summary>
    Public ZCalculationType As String

End Class
