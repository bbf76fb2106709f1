''' <summary>
''' Holds a table of pipe dimensions, plus lists of pipe materials and schedules, and answers
''' lookups against a current selection of material, schedule, nominal size and unit system. Callers
''' first load data through AddMaterialProperties, AddScheduleLists, SizeCodeArray and AddTableRow.
''' They then set Material, Schedule, Nominal and Metric and read results such as GetPipeID or the
''' lists of valid schedules and nominals. The pipe, schedule and nominal lookups first turn the
''' selected material name into its IDcode. That code and a schedule name then give a size code, and
''' the size code's position in m_SizeCodes picks the table column. Table rows are nominal sizes,
''' and columns 0 and 2 hold the inch and millimetre nominal values matched against the selected
''' nominal.
''' </summary>
Public Class clsPipeTable

#Region "Variables"


    Private m_Metric As Boolean = False
    ''' <summary>
    ''' Indexed as (size column, row): the first index follows m_SizeCodes and the second grows by
    ''' one with each added row.
    ''' </summary>
    Private m_Table(,) As Single                            'Holds all the pipe data in table form
    ''' <summary>
    ''' GetPipeMaterialConstants copies these material constants from the matching clsPipeMaterial.
    ''' They keep their last values when the current material name matches no entry.
    ''' </summary>
    Private m_A As Object
    Private m_B As Object
    Private m_C As Object
    Private m_D As Object
    Private m_TempMin As Object
    Private m_TempMax As Object
    Private m_Modulus_A As Object
    Private m_Modulus_B As Object
    Private m_Modulus_C As Object
    Private m_Modulus_D As Object
    Private m_Modulus_E As Object
    Private m_Density As Object
    Private m_TempMin_Other As Object
    Private m_TempMax_Other As Object
    ''' <summary>
    ''' These are filled as side effects of GetPipeMaterialConstants and FindScheduleFileID. Each
    ''' keeps its previous value, starting at 0, when no entry matches.
    ''' </summary>
    Private m_MaterialFileID As Integer
    Private m_ScheduleFileID As Integer


    ''' <summary>
    ''' Size codes label the table columns, and their count fixes the first dimension of m_Table, so
    ''' this array must be set before any row is added.
    ''' </summary>
    Private m_SizeCodes() As String                         'Optional Size Code info
    Private m_ValidSchedules() As String
    Private m_ValidNominals() As String
    ''' <summary>
    ''' The current selection, compared with = against names in the material and schedule lists and
    ''' against the table's nominal values.
    ''' </summary>
    Private m_Material As String
    Private m_Schedule As String
    Private m_Nominal As String

    Private m_PipeMaterials() As clsPipeMaterial             'Optional Pipe Material List (Name and ID code)
    Private m_ScheduleLists() As clsScheduleList             'Optional Schedule List (Name and ID code)

#End Region

#Region "Procedures"

    'Engineering
    Public WriteOnly Property AddMaterialProperties() As clsPipeMaterial
        Set(ByVal value As clsPipeMaterial)
            Dim ArrayIndex As Integer

            ' Appends one material per assignment: an empty array starts at index 0, otherwise the
            ' new slot is the upper bound plus one. Duplicates are kept; name lookups take the
            ' first match, except GetShortMaterialName, which takes the last.
            If m_PipeMaterials Is Nothing Then
                ArrayIndex = 0
            Else
                ArrayIndex = m_PipeMaterials.GetUpperBound(0) + 1
            End If

            ReDim Preserve m_PipeMaterials(ArrayIndex)

            m_PipeMaterials(ArrayIndex) = value

        End Set
    End Property

    Public WriteOnly Property AddScheduleLists() As clsScheduleList
        Set(ByVal value As clsScheduleList)
            Dim ArrayIndex As Integer

            ' Uses the same append pattern as materials, and the order of addition becomes the
            ' order in which GetAllPipeSchedules and ValidScheduleArray return schedule names.
            If m_ScheduleLists Is Nothing Then
                ArrayIndex = 0
            Else
                ArrayIndex = m_ScheduleLists.GetUpperBound(0) + 1
            End If

            ReDim Preserve m_ScheduleLists(ArrayIndex)

            m_ScheduleLists(ArrayIndex) = value

        End Set
    End Property

    Public ReadOnly Property GetMaterialList() As String()
        Get
            ' Names come back in the order they were added. At least one material must exist,
            ' because GetUpperBound on a Nothing array throws.
            Dim MaterialList(0) As String

            For i = 0 To m_PipeMaterials.GetUpperBound(0)
                ReDim Preserve MaterialList(i)
                MaterialList(i) = m_PipeMaterials(i).Name
            Next

            Return MaterialList
        End Get
    End Property

    ''' <summary>
    ''' As the default property, an indexer call such as table(shape) lands here.
    ''' </summary>
    Default Public ReadOnly Property GetPipeMaterialList(ByVal MeterShape As String) As String()
        Get
            ' Filters materials by UseCode according to the meter shape. If nothing matches,
            ' including an unknown shape, the result is the initial one-element array holding
            ' Nothing rather than an empty array.
            Dim Material(0) As String
            Dim ItemCount As Integer = 0

            For i = 0 To m_PipeMaterials.GetUpperBound(0)
                Select Case MeterShape
                    ' The listed shapes accept UseCode A to D, CV accepts only F, and V-Brass
                    ' accepts only G; shape strings must match exactly.
                    Case Is = "Low Loss (V/LPL)", "Classical (SSL)", "Nozzle (SSM)", "Standard", "Remote Seals", "Ellipse", "Round", "AYR / ARYSS", "Gemini"
                        If m_PipeMaterials(i).UseCode = "A" Or m_PipeMaterials(i).UseCode = "B" Or m_PipeMaterials(i).UseCode = "C" Or m_PipeMaterials(i).UseCode = "D" Then
                            ReDim Preserve Material(ItemCount)
                            Material(ItemCount) = m_PipeMaterials(i).Name
                            ItemCount = ItemCount + 1
                        End If
                    Case Is = "CV"
                        If m_PipeMaterials(i).UseCode = "F" Then
                            ReDim Preserve Material(ItemCount)
                            Material(ItemCount) = m_PipeMaterials(i).Name
                            ItemCount = ItemCount + 1
                        End If
                    Case Is = "V-Brass"
                        If m_PipeMaterials(i).UseCode = "G" Then
                            ReDim Preserve Material(ItemCount)
                            Material(ItemCount) = m_PipeMaterials(i).Name
                            ItemCount = ItemCount + 1
                        End If
                End Select
            Next

            Return Material
        End Get
    End Property

    Public ReadOnly Property GetPrimaryMaterialList(ByVal MeterShape As String) As String()
        Get
            Dim Material(0) As String
            Dim ItemCount As Integer = 0

            For i = 0 To m_PipeMaterials.GetUpperBound(0)
                Select Case MeterShape
                    ' Same filtering as GetPipeMaterialList, except for the shapes in the last
                    ' case.
                    Case Is = "Low Loss (V/LPL)", "Classical (SSL)", "Nozzle (SSM)", "Standard", "Remote Seals", "Gemini"
                        If m_PipeMaterials(i).UseCode = "A" Or m_PipeMaterials(i).UseCode = "B" Or m_PipeMaterials(i).UseCode = "C" Or m_PipeMaterials(i).UseCode = "D" Then
                            ReDim Preserve Material(ItemCount)
                            Material(ItemCount) = m_PipeMaterials(i).Name
                            ItemCount = ItemCount + 1
                        End If
                    Case Is = "CV"
                        If m_PipeMaterials(i).UseCode = "F" Then
                            ReDim Preserve Material(ItemCount)
                            Material(ItemCount) = m_PipeMaterials(i).Name
                            ItemCount = ItemCount + 1
                        End If
                    Case Is = "V-Brass"
                        If m_PipeMaterials(i).UseCode = "G" Then
                            ReDim Preserve Material(ItemCount)
                            Material(ItemCount) = m_PipeMaterials(i).Name
                            ItemCount = ItemCount + 1
                        End If
                    ' Ellipse, Round and AYR / ARYSS accept only UseCode C or D here, whereas
                    ' GetPipeMaterialList gives them A to D.
                    Case Is = "Ellipse", "Round", "AYR / ARYSS"
                        If m_PipeMaterials(i).UseCode = "C" Or m_PipeMaterials(i).UseCode = "D" Then
                            ReDim Preserve Material(ItemCount)
                            Material(ItemCount) = m_PipeMaterials(i).Name
                            ItemCount = ItemCount + 1
                        End If
                End Select
            Next

            Return Material
        End Get
    End Property

    Public ReadOnly Property GetHoverText(ByVal SelectedText As String) As String
        Get
            ' The first material whose Name equals SelectedText supplies the text; no match gives
            ' an empty string.
            For i = 0 To m_PipeMaterials.GetUpperBound(0)
                If SelectedText = m_PipeMaterials(i).Name Then
                    Return m_PipeMaterials(i).HoverText
                End If
            Next
            Return ""
        End Get
    End Property

    Public ReadOnly Property GetMaterialA() As Single
        Get
            ' Each getter reruns the material search, so the value follows the current Material
            ' setting. An Object field never filled converts to 0 as a Single.
            GetPipeMaterialConstants()
            Return m_A
        End Get
    End Property

    Public ReadOnly Property GetMaterialB() As Single
        Get
            GetPipeMaterialConstants()
            Return m_B
        End Get
    End Property

    Public ReadOnly Property GetMaterialC() As Single
        Get
            GetPipeMaterialConstants()
            Return m_C
        End Get
    End Property

    Public ReadOnly Property GetMaterialD() As Single
        Get
            GetPipeMaterialConstants()
            Return m_D
        End Get
    End Property

    Public ReadOnly Property GetModulusA() As Single
        Get
            GetPipeMaterialConstants()
            Return m_Modulus_A
        End Get
    End Property

    Public ReadOnly Property GetModulusB() As Single
        Get
            GetPipeMaterialConstants()
            Return m_Modulus_B
        End Get
    End Property

    Public ReadOnly Property GetModulusC() As Single
        Get
            GetPipeMaterialConstants()
            Return m_Modulus_C
        End Get
    End Property

    Public ReadOnly Property GetModulusD() As Single
        Get
            GetPipeMaterialConstants()
            Return m_Modulus_D
        End Get
    End Property

    Public ReadOnly Property GetModulusE() As Single
        Get
            GetPipeMaterialConstants()
            Return m_Modulus_E
        End Get
    End Property

    Public ReadOnly Property GetDensity() As Single
        Get
            GetPipeMaterialConstants()
            Return m_Density
        End Get
    End Property

    Public ReadOnly Property GetMaterialMinTemp() As Single
        Get
            GetPipeMaterialConstants()
            Return m_TempMin
        End Get
    End Property

    Public ReadOnly Property GetMaterialMaxTemp() As Single
        Get
            GetPipeMaterialConstants()
            Return m_TempMax
        End Get
    End Property

    Public ReadOnly Property GetMaterialFileID() As Integer
        Get
            GetPipeMaterialConstants()
            Return m_MaterialFileID
        End Get
    End Property

    Public ReadOnly Property GetScheduleFileID() As Integer
        Get
            ' Recomputed from the current Material and Schedule on every read.
            FindScheduleFileID()
            Return m_ScheduleFileID
        End Get
    End Property

    Public ReadOnly Property GetMaterialFromFileID(ByVal FileID As Integer) As String
        Get
            ' FileID -1 is answered as "Other" before any search; an unknown ID gives an empty
            ' string.
            GetMaterialFromFileID = ""

            If FileID = -1 Then
                GetMaterialFromFileID = "Other"
                Exit Property
            End If

            For i = 0 To m_PipeMaterials.GetUpperBound(0)
                If FileID = m_PipeMaterials(i).FileID Then
                    GetMaterialFromFileID = m_PipeMaterials(i).Name
                    Exit For
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property GetScheduleFromFileID(ByVal FileID As Integer) As String
        Get
            ' The first schedule with this FileID wins, regardless of its material list code; no
            ' match leaves the empty string.
            GetScheduleFromFileID = ""
            For i = 0 To m_ScheduleLists.GetUpperBound(0)
                If FileID = m_ScheduleLists(i).FileID Then
                    GetScheduleFromFileID = m_ScheduleLists(i).Name
                    Exit For
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property GetShortMaterialName() As String
        Get
            ' There is no Exit For, so when several materials share the name, the last one's
            ' ShortName is returned.
            GetShortMaterialName = ""
            For i = 0 To m_PipeMaterials.GetUpperBound(0)
                If m_Material = m_PipeMaterials(i).Name Then
                    GetShortMaterialName = m_PipeMaterials(i).ShortName
                End If
            Next
        End Get
    End Property

    Public ReadOnly Property GetShortMaterialName(ByVal Material As String) As String
        Get
            GetShortMaterialName = ""
            For i = 0 To m_PipeMaterials.GetUpperBound(0)
                If Material = m_PipeMaterials(i).Name Then
                    GetShortMaterialName = m_PipeMaterials(i).ShortName
                End If
            Next
        End Get
    End Property

    Public WriteOnly Property Metric() As Boolean
        Set(ByVal value As Boolean)
            ' Selects column 2 instead of 0 as the nominal column, and makes FindPipeID convert
            ' its result to millimetres.
            m_Metric = value
        End Set
    End Property

    Public WriteOnly Property AddTableRow() As Single()
        Set(ByVal value As Single())
            ' Each assignment appends one row. The array must hold at least one value per size
            ' code, in the same order, and extra values are ignored.
            AddRow(value)
        End Set
    End Property

    Public WriteOnly Property SizeCodeArray() As String()
        Set(ByVal value As String())
            m_SizeCodes = value
        End Set
    End Property

    Public ReadOnly Property GetValidScheduleArray() As String()
        Get
            Return ValidScheduleArray()
        End Get
    End Property

    Public ReadOnly Property GetValidNominalArray() As String()
        Get
            Return ValidNominalArray()
        End Get
    End Property

    Public ReadOnly Property GetValidNominalArray(ByVal Units As String) As String()
        Get
            ' "in" or "mm" also changes the unit setting for every later call; any other string
            ' leaves it as it was.
            Select Case Units
                Case "in"
                    m_Metric = False
                Case "mm"
                    m_Metric = True
            End Select
            Return ValidNominalArray()
        End Get
    End Property

    Public ReadOnly Property GetPipeID() As Single
        Get
            Return FindPipeID()
        End Get
    End Property

    Public ReadOnly Property GetAllPipeSchedules() As String()
        Get

            ' A material that is not found falls back to the "CS" code. Every schedule with that
            ' list code is returned in list order, or a one-element array holding Nothing if none
            ' match.
            Dim MaterialID As String = "CS"
            Dim PipeSchedule(0) As String
            Dim ItemCount As Integer = 0

            'Find MaterialID Code
            For i = 0 To m_PipeMaterials.GetUpperBound(0)
                If m_Material = m_PipeMaterials(i).Name Then
                    MaterialID = m_PipeMaterials(i).IDcode
                    Exit For
                End If
            Next

            'Get All Pipe Schedules
            For i = 0 To m_ScheduleLists.GetUpperBound(0)
                If MaterialID = m_ScheduleLists(i).ListCode Then
                    ReDim Preserve PipeSchedule(ItemCount)
                    PipeSchedule(ItemCount) = m_ScheduleLists(i).Name
                    ItemCount = ItemCount + 1
                End If
            Next

            Return PipeSchedule

        End Get
    End Property

    Public WriteOnly Property Material() As String
        Set(ByVal value As String)
            m_Material = value
        End Set
    End Property

    Public WriteOnly Property Schedule() As String
        Set(ByVal value As String)
            m_Schedule = value
        End Set
    End Property

    Public WriteOnly Property Nominal() As String
        Set(ByVal value As String)
            m_Nominal = value
        End Set
    End Property

    ''' <summary>
    ''' Resolves the material to its IDcode, then the code plus schedule name to a SizeCode, and
    ''' then that code's position in m_SizeCodes to a table column. The nominal picks the row.
    ''' </summary>
    Private Function FindPipeID() As Single
        Dim MaterialID As String = "CS" 'Defaults to carbon steel so OK
        Dim PipeSchedule As String = ""
        Dim SizeIndex As Integer = -1
        Dim NominalIndex As Integer = -1
        Dim pSize As Integer = -1

        'Find MaterialID Code
        For i = 0 To m_PipeMaterials.GetUpperBound(0)
            If m_Material = m_PipeMaterials(i).Name Then
                MaterialID = m_PipeMaterials(i).IDcode
                Exit For
            End If
        Next

        'Find Size Code  (lookup using Schedule)
        For i = 0 To m_ScheduleLists.GetUpperBound(0)
            If MaterialID = m_ScheduleLists(i).ListCode And m_Schedule = m_ScheduleLists(i).Name Then
                PipeSchedule = m_ScheduleLists(i).SizeCode
                Exit For
            End If
        Next
        ' The size code is held as text here and matched against m_SizeCodes by string equality.
        For i = 0 To m_SizeCodes.GetUpperBound(0)
            If PipeSchedule = m_SizeCodes(i) Then
                SizeIndex = i
                Exit For
            End If
        Next

        'Find Nominal Code
        If m_Metric = True Then
            pSize = 2
        Else
            pSize = 0
        End If
        ' Nominals are searched in column 0 for inches or column 2 for millimetres, and CStr of
        ' the stored Single must equal m_Nominal: a stored 1.5 matches "1.5" but not "1.50".
        For j = 0 To m_Table.GetUpperBound(1)
            If pSize = -1 Then Exit Function     'Shouldn't have booted so far
            If m_Nominal = CStr(m_Table(pSize, j)) Then
                NominalIndex = j
                Exit For
            End If
        Next


        'Should be all set
        If NominalIndex = -1 Or SizeIndex = -1 Or pSize = -1 Or MaterialID = "" Then
            ' Any failed lookup gives 0.
            Return 0
        Else
            FindPipeID = m_Table(SizeIndex, NominalIndex)

            'Adjust to MM if needed
            If m_Metric = True Then
                ' Table cells are in inches, so for example 2.067 becomes 2.067 × 25.4 = 52.5018.
                FindPipeID = FindPipeID * 25.4
            End If

        End If
    End Function

    ''' <summary>
    ''' Lists schedule names for the current material that exist at the current nominal size. A size
    ''' column counts when its cell in the nominal's row is above 0.
    ''' </summary>
    Private Function ValidScheduleArray() As String()
        Dim pNominal As Integer = -1
        Dim ItemCount As Integer = 0
        Dim pSize As Integer
        Dim MaterialID As String = "CS"   'Defaults to carbon steel so OK
        Dim ColumnList(0) As String      'Data from table
        Dim ScheduleList(0) As String    'Needs to match data

        'Find MaterialID Code
        For i = 0 To m_PipeMaterials.GetUpperBound(0)
            If m_Material = m_PipeMaterials(i).Name Then
                MaterialID = m_PipeMaterials(i).IDcode
                Exit For
            End If
        Next

        'Find Nominal Size
        If m_Metric = True Then
            pSize = 2
        Else
            pSize = 0
        End If
        For j = 0 To m_Table.GetUpperBound(1)
            If m_Nominal = CStr(m_Table(pSize, j)) Then
                pNominal = j
                Exit For
            End If
        Next

        'Choose Valid Sizes from table (Fills columnList)
        For i = 0 To m_SizeCodes.GetUpperBound(0)
            ' If the nominal was not found, pNominal stays -1 and no column is chosen.
            If pNominal >= 0 AndAlso m_Table(i, pNominal) > 0 Then
                ReDim Preserve ColumnList(ItemCount)
                ColumnList(ItemCount) = m_SizeCodes(i)
                ItemCount = ItemCount + 1
            End If
        Next

        'Translate table sizes into pipe name (datafile)
        ItemCount = 0
        ' Output order follows m_ScheduleLists, not column order. A schedule is added once for
        ' each chosen column whose code equals its SizeCode numerically, e.g. code text "10"
        ' matches SizeCode 10.
        For i = 0 To m_ScheduleLists.GetUpperBound(0)
            If MaterialID = m_ScheduleLists(i).ListCode Then
                For j = 0 To ColumnList.GetUpperBound(0)
                    If CDbl(ColumnList(j)) = m_ScheduleLists(i).SizeCode Then
                        ReDim Preserve ScheduleList(ItemCount)
                        ScheduleList(ItemCount) = m_ScheduleLists(i).Name
                        ItemCount = ItemCount + 1
                    End If
                Next
            End If
        Next

        Return ScheduleList

    End Function

    ''' <summary>
    ''' Works the other way from ValidScheduleArray: with the schedule fixed, it lists, in row
    ''' order, the nominal value of every row whose cell in that schedule's column is above 0.
    ''' </summary>
    Private Function ValidNominalArray() As String()

        Dim ItemCount As Integer = 0
        Dim pSize As Integer
        Dim SizeIndex As Integer = -1
        Dim MaterialID As String = "CS"   'Defaults to carbon steel so OK
        Dim pSchedule As Short = -1
        Dim NominalList(0) As String    'Needs to match data

        'Find MaterialID Code
        For i = 0 To m_PipeMaterials.GetUpperBound(0)
            If m_Material = m_PipeMaterials(i).Name Then
                MaterialID = m_PipeMaterials(i).IDcode
                Exit For
            End If
        Next

        'Find Schedule Code
        If m_Metric = True Then
            pSize = 2
        Else
            pSize = 0
        End If
        For i = 0 To m_ScheduleLists.GetUpperBound(0)
            If m_Schedule = m_ScheduleLists(i).Name And MaterialID = m_ScheduleLists(i).ListCode Then
                ' SizeCode is stored into a Short here, then compared numerically with each size
                ' code's text.
                pSchedule = m_ScheduleLists(i).SizeCode
                Exit For
            End If
        Next

        'Find the appropriate column (size) in your table
        For j = 0 To m_SizeCodes.GetUpperBound(0)
            If pSchedule = CDbl(m_SizeCodes(j)) Then
                SizeIndex = j    'Column to look at
                Exit For
            End If
        Next

        'Choose Valid Sizes from table
        For i = 0 To m_Table.GetUpperBound(1)
            If SizeIndex >= 0 AndAlso m_Table(SizeIndex, i) > 0 Then
                ReDim Preserve NominalList(ItemCount)
                ' The nominal is given in inches or millimetres depending on Metric, converted
                ' from Single to String.
                NominalList(ItemCount) = m_Table(pSize, i)    'In inches or mm
                ItemCount = ItemCount + 1
            End If
        Next

        Return NominalList

    End Function

    ''' <summary>
    ''' Rows go in the second dimension because ReDim Preserve can only resize an array's last
    ''' dimension. The first dimension is taken from m_SizeCodes on each call, so SizeCodeArray must
    ''' be set first and keep the same length.
    ''' </summary>
    Private Sub AddRow(ByVal RowArray() As Single)
        Dim ColumnIndex As Integer
        Dim RowIndex As Integer
        ColumnIndex = m_SizeCodes.GetUpperBound(0)
        If m_Table Is Nothing Then
            RowIndex = 0
        Else
            RowIndex = m_Table.GetUpperBound(1) + 1
        End If


        ReDim Preserve m_Table(ColumnIndex, RowIndex)

        For i = 0 To ColumnIndex
            m_Table(i, RowIndex) = RowArray(i)
        Next

    End Sub

    ''' <summary>
    ''' Copies every constant of the first material named m_Material into the fields; with no match,
    ''' nothing changes.
    ''' </summary>
    Private Sub GetPipeMaterialConstants()
        For i = 0 To m_PipeMaterials.GetUpperBound(0)
            If m_Material = m_PipeMaterials(i).Name Then
                m_A = m_PipeMaterials(i).A
                m_B = m_PipeMaterials(i).B
                m_C = m_PipeMaterials(i).C
                m_D = m_PipeMaterials(i).D
                m_TempMin = m_PipeMaterials(i).MinT
                m_TempMax = m_PipeMaterials(i).MaxT
                m_Modulus_A = m_PipeMaterials(i).ModulusA
                m_Modulus_B = m_PipeMaterials(i).ModulusB
                m_Modulus_C = m_PipeMaterials(i).ModulusC
                m_Modulus_D = m_PipeMaterials(i).ModulusD
                m_Modulus_E = m_PipeMaterials(i).ModulusE
                m_MaterialFileID = m_PipeMaterials(i).FileID
                m_Density = m_PipeMaterials(i).Density
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same material-to-code step as FindPipeID. The first schedule matching both name and
    ''' list code then supplies m_ScheduleFileID.
    ''' </summary>
    Private Sub FindScheduleFileID()
        Dim MaterialID As String = "CS" 'Defaults to carbon steel so OK

        'Find MaterialID Code
        For i = 0 To m_PipeMaterials.GetUpperBound(0)
            If m_Material = m_PipeMaterials(i).Name Then
                MaterialID = m_PipeMaterials(i).IDcode
                Exit For
            End If
        Next

        'Find File ID of given Schedule
        For i = 0 To m_ScheduleLists.GetUpperBound(0)
            If m_Schedule = m_ScheduleLists(i).Name And MaterialID = m_ScheduleLists(i).ListCode Then
                m_ScheduleFileID = m_ScheduleLists(i).FileID
                Exit Sub
            End If
        Next
    End Sub

#End Region

End Class
