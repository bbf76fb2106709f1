' Stand-in for the Debenu Quick PDF Library ActiveX (DebenuPDFLibraryAX1212.PDFLibrary), not the real
' library: the AcroForm calls that clsPDF makes are handed on to iTextSharp.LGPLv2.Core.
Imports System.IO
Imports iTextSharp.text.pdf

Namespace Global.DebenuPDFLibraryAX1212

    ''' <summary>
    ''' Holds one document at a time. Fields are numbered from 1 in the order iTextSharp lists them,
    ''' by full dotted name ("General.0" = kid "0" of "General"); 0 means none or failure.
    ''' </summary>
    Public Class PDFLibrary

        ''' <summary>
        ''' UnlockKey rejects every key (licence check). Only tests set this to let it accept.
        ''' </summary>
        Public Shared AcceptUnlockForTests As Boolean = False

        Private m_Stamper As PdfStamper
        Private m_Output As MemoryStream
        Private m_Names As List(Of String)

#Region "Document"

        Public Function UnlockKey(ByVal LicenseKey As String) As Integer
            Return If(AcceptUnlockForTests, 1, 0)
        End Function

        ''' <summary>
        ''' The file is read into memory first, so the same path can be saved over later.
        ''' </summary>
        Public Function LoadFromFile(ByVal FileName As String, ByVal Password As String) As Integer
            Try
                Open(File.ReadAllBytes(FileName))
                Return 1
            Catch
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Writes the document and opens the written bytes again, so it stays loaded.
        ''' </summary>
        Public Function SaveToFile(ByVal OutputFileName As String) As Integer
            If m_Stamper Is Nothing Then Return 0
            Try
                m_Stamper.Close()
                Dim Bytes() As Byte = m_Output.ToArray()
                Open(Bytes)
                File.WriteAllBytes(OutputFileName, Bytes)
                Return 1
            Catch
                Return 0
            End Try
        End Function

        Public Function DocumentCount() As Integer
            Return If(m_Stamper Is Nothing, 0, 1)
        End Function

        Public Function RemoveDocument(ByVal DocumentID As Integer) As Integer
            If m_Stamper Is Nothing OrElse DocumentID <> 1 Then Return 0
            m_Stamper = Nothing
            m_Output = Nothing
            m_Names = Nothing
            Return 1
        End Function

        Public Function SetNeedAppearances(ByVal NewValue As Integer) As Integer
            If m_Stamper Is Nothing Then Return 0
            m_Stamper.AcroFields.GenerateAppearances = (NewValue = 0)
            Return 1
        End Function

        Private Sub Open(ByVal Bytes() As Byte)
            Dim Output As New MemoryStream
            Dim Stamper As New PdfStamper(New PdfReader(Bytes), Output)
            m_Names = Stamper.AcroFields.Fields.Keys.ToList()
            m_Stamper = Stamper
            m_Output = Output
        End Sub

#End Region

#Region "Form fields"

        Public Function FormFieldCount() As Integer
            Return If(m_Names Is Nothing, 0, m_Names.Count)
        End Function

        Public Function FindFormFieldByTitle(ByVal Title As String) As Integer
            If m_Names Is Nothing Then Return 0
            Return m_Names.IndexOf(Title) + 1
        End Function

        Public Function GetFormFieldValue(ByVal Index As Integer) As String
            Dim Name As String = FieldName(Index)
            If Name Is Nothing Then Return ""
            Return If(m_Stamper.AcroFields.GetField(Name), "")
        End Function

        Public Function SetFormFieldValue(ByVal Index As Integer, ByVal NewValue As String) As Integer
            Dim Name As String = FieldName(Index)
            If Name Is Nothing Then Return 0
            Return If(m_Stamper.AcroFields.SetField(Name, If(NewValue, "")), 1, 0)
        End Function

        ''' <summary>
        ''' The caption is kept in the widget's /MK /CA entry, as Quick PDF Library does, so it is
        ''' saved with the file and read back.
        ''' </summary>
        Public Function GetFormFieldCaption(ByVal Index As Integer) As String
            Dim Name As String = FieldName(Index)
            If Name Is Nothing Then Return ""
            Dim MK As PdfDictionary = m_Stamper.AcroFields.Fields(Name).GetWidget(0).GetAsDict(PdfName.Mk)
            If MK Is Nothing OrElse MK.GetAsString(PdfName.Ca) Is Nothing Then Return ""
            Return MK.GetAsString(PdfName.Ca).ToUnicodeString()
        End Function

        Public Function SetFormFieldCaption(ByVal Index As Integer, ByVal NewCaption As String) As Integer
            Dim Name As String = FieldName(Index)
            If Name Is Nothing Then Return 0
            Dim Item As AcroFields.Item = m_Stamper.AcroFields.Fields(Name)
            For k As Integer = 0 To Item.Size - 1
                Dim MK As PdfDictionary = Item.GetWidget(k).GetAsDict(PdfName.Mk)
                If MK Is Nothing Then
                    MK = New PdfDictionary
                    Item.GetWidget(k).Put(PdfName.Mk, MK)
                    Item.GetMerged(k).Put(PdfName.Mk, MK)
                End If
                MK.Put(PdfName.Ca, New PdfString(If(NewCaption, ""), PdfObject.TEXT_UNICODE))
            Next
            Return 1
        End Function

        ''' <summary>
        ''' Colour parts run from 0 to 1. The colour shows once the appearance is rebuilt.
        ''' </summary>
        Public Function SetFormFieldBackgroundColor(ByVal Index As Integer, ByVal Red As Double, ByVal Green As Double, ByVal Blue As Double) As Integer
            Dim Name As String = FieldName(Index)
            If Name Is Nothing Then Return 0
            m_Stamper.AcroFields.SetFieldProperty(Name, "bgcolor", New iTextSharp.text.BaseColor(CSng(Red), CSng(Green), CSng(Blue)), Nothing)
            Return 1
        End Function

        Public Function SetFormFieldReadOnly(ByVal Index As Integer, ByVal NewValue As Integer) As Integer
            Dim Name As String = FieldName(Index)
            If Name Is Nothing Then Return 0
            m_Stamper.AcroFields.SetFieldProperty(Name, If(NewValue = 0, "clrfflags", "setfflags"), PdfFormField.FF_READ_ONLY, Nothing)
            Return 1
        End Function

        Public Function UpdateAppearanceStream(ByVal Index As Integer) As Integer
            Dim Name As String = FieldName(Index)
            If Name Is Nothing Then Return 0
            Return If(m_Stamper.AcroFields.RegenerateField(Name), 1, 0)
        End Function

        Private Function FieldName(ByVal Index As Integer) As String
            If m_Names Is Nothing OrElse Index < 1 OrElse Index > m_Names.Count Then Return Nothing
            Return m_Names(Index - 1)
        End Function

#End Region

    End Class

End Namespace
