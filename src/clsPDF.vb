#Region "PDF Code from www.debenu.com/developers-resources/quick-pdf-library-user-manual.html"
'You can copy the text in each block.
'Paste the text into your project and then you can run it. You can learn a lot about using Quick PDF Library this way.

'Main options
'QP.LoadFromFile() - used to open an existing Adobe PDF file.
'QP.LoadFromMemory() - used to open an existing Adobe PDF file in memory.
'QP.SaveToFile() - used to save an Adobe PDF file to disk.
'QP.SaveToMemory() - used to save an Adobe PDF file to memory.
'QP.AddFromFile() - used to add pages from one Adobe PDF file into another Adobe PDF file.
'QP.AddFromMemory() - used to add pages from one Adobe PDF file in memory into another Adobe PDF file.
'QP.RemovePages() - used to remove a range pages from an Adobe PDF file.

#End Region


''' <summary>
''' Wraps one Quick PDF Library instance. Every member acts on the library's current document and on
''' the field name, value, caption and highlight last set here.
''' </summary>
Public Class clsPDF

    Private QP As DebenuPDFLibraryAX1212.PDFLibrary
    Private ClassName
    Private LicenseKey

    Public Sub New()
        ClassName = "DebenuPDFLibraryAX1212.PDFLibrary"
        LicenseKey = "YOUR-PDF-LIBRARY-LICENSE-KEY"
        ' If the key is rejected, QP is left as Nothing, and every later member that calls QP then
        ' raises an error instead of returning a code.
        QP = CreateObject(ClassName)
        If QP.UnlockKey(LicenseKey) = 0 Then
            MsgBox(" - Invalid License Key - ")
            QP = Nothing
        End If
    End Sub

    Private mFilePath As String
    Private mFieldName As String
    Private mFieldValue As String
    Private mFieldCaption As String
    Private mFieldHighlight As Boolean

#Region "Public Properties"

    ''' <summary>
    ''' Because this is the Default property, indexing the object with a path loads that file. The
    ''' result is the library's return code.
    ''' </summary>
    Default Public ReadOnly Property LoadFilePath(ByVal PDF_FilePath As String) As Integer
        Get
            mFilePath = PDF_FilePath
            Return Me.LoadPDF()
        End Get
    End Property

    ''' <summary>
    ''' Reading this property saves to the given path, after clearing NeedAppearances.
    ''' </summary>
    Public ReadOnly Property SaveFilePath(ByVal PDF_FilePath As String) As Integer
        Get
            mFilePath = PDF_FilePath
            Return Me.SavePDF()
        End Get
    End Property

    Public ReadOnly Property ClosePDFs() As Integer
        Get
            Return ClosePDF()
        End Get
    End Property

    Public ReadOnly Property FieldExists(ByVal FieldName As String) As Boolean
        Get
            mFieldName = FieldName
            Return mDoesFormFieldExist()
        End Get
    End Property

    Public Property FieldName As String
        Set(ByVal value As String)
            mFieldName = value
        End Set
        Get
            Return mFieldName
        End Get
    End Property

    Public Property FieldValue As String
        Set(ByVal value As String)
            mFieldValue = value
        End Set
        Get
            Return mFieldValue
        End Get
    End Property

    Public Property FieldCaption As String
        Set(ByVal value As String)
            mFieldCaption = value
        End Set
        Get
            Return mFieldCaption
        End Get
    End Property

    ''' <summary>
    ''' Fill never resets this, so once it is True every later filled field is coloured until it is
    ''' set back to False.
    ''' </summary>
    WriteOnly Property FieldHighlight As Boolean
        Set(ByVal value As Boolean)
            mFieldHighlight = value
        End Set
    End Property

    ReadOnly Property GetFieldValue(FieldName As String) As String
        Get
            mFieldName = FieldName
            Return mGetFieldValue()
        End Get
    End Property

    ReadOnly Property GetFieldCaption(FieldName As String) As String
        Get
            mFieldName = FieldName
            Return mGetFieldCaption()
        End Get
    End Property

#End Region


    ''' <summary>
    ''' A title that matches no field writes nothing and reports nothing. Value and caption carry
    ''' over from the previous call unless they are set again.
    ''' </summary>
    Public Sub Fill()
        Dim FieldIndex As Integer
        FieldIndex = QP.FindFormFieldByTitle(mFieldName)
        If FieldIndex <> 0 Then
            QP.SetFormFieldValue(FieldIndex, mFieldValue)
            QP.SetFormFieldCaption(FieldIndex, mFieldCaption)
            If mFieldHighlight = True Then QP.SetFormFieldBackgroundColor(FieldIndex, 1, 1, 0)
            QP.UpdateAppearanceStream(FieldIndex)
        End If
    End Sub

    Private Function LoadPDF() As Integer
        LoadPDF = QP.LoadFromFile(mFilePath, "")
    End Function

    Private Function SavePDF() As Integer
        ' Fill builds each field's appearance stream itself, so the flag is cleared and viewers
        ' use those streams instead of rebuilding them.
        Call SetPDFappearanceFlagTo0()
        SavePDF = QP.SaveToFile(mFilePath)
    End Function

    Private Sub SetPDFappearanceFlagTo0()
        QP.SetNeedAppearances(0)
    End Sub

    Private Function ClosePDF() As Integer
        Dim NumDocs As Integer
        Dim PDFdocNum As Integer
        NumDocs = QP.DocumentCount()
        ' Returns 1 if any RemoveDocument call succeeded, and 0 when none did or no documents were
        ' open.
        ClosePDF = 0
        For PDFdocNum = NumDocs To 1 Step -1
            If QP.RemoveDocument(PDFdocNum) Then ClosePDF = 1
        Next
    End Function

    ''' <summary>
    ''' A missing field and an empty value both give "", so use FieldExists to tell them apart.
    ''' </summary>
    Private Function mGetFieldValue() As String
        Dim FieldIndex As Integer
        FieldIndex = QP.FindFormFieldByTitle(mFieldName)
        If FieldIndex <> 0 Then
            mGetFieldValue = QP.GetFormFieldValue(FieldIndex)
        Else
            mGetFieldValue = ""
        End If
    End Function

    Private Function mGetFieldCaption() As String
        Dim FieldIndex As Integer
        FieldIndex = QP.FindFormFieldByTitle(mFieldName)
        If FieldIndex <> 0 Then
            mGetFieldCaption = QP.GetFormFieldCaption(FieldIndex)
        Else
            mGetFieldCaption = ""
        End If
    End Function

    Private Function mDoesFormFieldExist() As Boolean
        Dim FieldIndex As Integer
        FieldIndex = QP.FindFormFieldByTitle(mFieldName)
        If FieldIndex = 0 Then
            mDoesFormFieldExist = False
        Else
            mDoesFormFieldExist = True
        End If
    End Function

    Public Sub SetAllFormFieldsToReadOnly()
        Dim NumFields As Integer
        Dim FieldNum As Integer
        NumFields = QP.FormFieldCount()
        ' Covers every field index from the count down to 1. With no fields the loop does not run.
        For FieldNum = NumFields To 1 Step -1
            QP.SetFormFieldReadOnly(FieldNum, 1)
        Next
    End Sub

End Class
