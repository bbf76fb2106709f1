Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs frmMain as the program does: its default instance, shown, loaded and ticked, on one thread
''' that owns every form (default instances are kept per thread). A user name is stored first, so
''' frmUser does not open at start.
''' </summary>
Friend Module AppUnderTest

    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread

    ''' <summary>
    ''' Runs the action on the forms' thread and rethrows what it throws.
    ''' </summary>
    Public Sub OnUi(ByVal action As Action)
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      For Each a In Work.GetConsumingEnumerable() : a() : Next
                                  End Sub)
            UiThread.IsBackground = True
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' The started main form (call on the forms' thread). A disposed one is started again.
    ''' </summary>
    Public Function Main() As frmMain
        Dim f As frmMain = Global.RenteRen.My.MyProject.Forms.frmMain
        If Not f.Visible Then
            Global.RenteRen.My.MySettings.Default.UserName = "Tester"
            f.Show()
            Application.DoEvents()
        End If
        Return f
    End Function

    ''' <summary>
    ''' Closes the main form as the user does and starts it again. frmMain does not dispose its
    ''' components, so the closed form's timer is stopped first: in the program the process ends.
    ''' </summary>
    Public Function Restart() As frmMain
        Dim f = Main()
        f.Timer1.Enabled = False
        f.Close()
        Return Main()
    End Function

    ''' <summary>
    ''' Runs the timer routine as Timer1 does: UI update, ReadForm, Calculate, display and report.
    ''' </summary>
    Public Sub Tick(Optional ByVal count As Integer = 3)
        For i As Integer = 1 To count
            Invoke(Main(), "TimerRoutine")
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Calls a private member of a form, as its event handler would.
    ''' </summary>
    Public Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Reads a private field of a form.
    ''' </summary>
    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>
    ''' Selects a combo item by its text, as a user picking it from the list.
    ''' </summary>
    Public Sub Pick(ByVal combo As ComboBox, ByVal text As String)
        Dim i As Integer = combo.FindStringExact(text)
        If i < 0 Then Throw New ArgumentException("'" & text & "' is not in " & combo.Name & ": " & String.Join(" | ", combo.Items.Cast(Of Object)))
        combo.SelectedIndex = i
        Tick(1)
    End Sub

End Module
