''' <summary>
''' One pipe or element material of clsPipeTable. UseCode picks the meter series that offer it (A-D
''' venturi, coin, pitot and Gemini, with only C and D as pitot probes; F CV; G V-Brass), and IDcode
''' is the ListCode of its schedules. FileID is stored in reports (-1 is "Other"). Thermal expansion
''' A + B·T + C·T² + D·T³ and modulus A + B·T + ... + E·T⁴ (psi) take T in °R, as do MinT and MaxT;
''' Density is in lb/in³.
''' </summary>
Public Class clsPipeMaterial
    Public Name, ShortName, HoverText, UseCode, IDcode As String, FileID As Integer
    Public A, B, C, D, MinT, MaxT, Density, ModulusA, ModulusB, ModulusC, ModulusD, ModulusE As Single
End Class
