' Test support: runs the stand-in Excel with the add-in on one UI thread, and answers the
' dialogs the add-in opens (message boxes, the stand-ins' forms) as a person would.
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ui

    Private mThread As Thread
    Private mInvoker As Form
    Private ReadOnly mAnswers As New Queue(Of Answer)
    Private mTimer As Timers.Timer
    Public Host As ExcelHost.HostWindow
    ''' <summary>Text of every dialog answered so far (caption, then message).</summary>
    Public ReadOnly Seen As New List(Of String)

    Private Class Answer
        Public ButtonText As String
        Public Fill As Action(Of Form)
    End Class

    ''' <summary>Starts the UI thread and the host with the add-in once; later calls reuse it.</summary>
    Public Sub Start()
        If mThread IsNot Nothing Then Return
        Dim ready As New ManualResetEvent(False)
        mThread = New Thread(Sub()
                                 mInvoker = New Form With {.ShowInTaskbar = False}
                                 Dim h = mInvoker.Handle
                                 ready.Set()
                                 Application.Run()
                             End Sub)
        mThread.SetApartmentState(ApartmentState.STA)
        mThread.IsBackground = True
        mThread.Start()
        ready.WaitOne()
        mTimer = New Timers.Timer(150) With {.AutoReset = True}
        AddHandler mTimer.Elapsed, Sub() AnswerOpenDialog()
        mTimer.Start()
        Run(Sub() Host = ExcelHost.HostWindow.Launch(GetType(FenbeNix.DataMining.ThisAddIn).Assembly))
    End Sub

    ''' <summary>Closes the stand-in Excel and starts it again with the add-in, as a person restarting Excel.</summary>
    Public Sub Restart()
        Start()
        Run(Sub()
                Host.Close()
                Host = ExcelHost.HostWindow.Launch(GetType(FenbeNix.DataMining.ThisAddIn).Assembly)
            End Sub)
    End Sub

    ''' <summary>Runs an action on the UI thread and waits for it; its exception is rethrown here.</summary>
    Public Sub Run(action As Action)
        Dim failure As Exception = Nothing
        mInvoker.Invoke(Sub()
                            Try
                                action()
                            Catch ex As Exception
                                failure = ex
                            End Try
                        End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Queues the answer to the next dialog: optionally fill it, then click the button with this text.</summary>
    Public Sub Expect(buttonText As String, Optional fill As Action(Of Form) = Nothing)
        SyncLock mAnswers
            mAnswers.Enqueue(New Answer With {.ButtonText = buttonText, .Fill = fill})
        End SyncLock
    End Sub

    Public Function Pending() As Integer
        SyncLock mAnswers
            Return mAnswers.Count
        End SyncLock
    End Function

    Private Sub AnswerOpenDialog()
        Try
            mInvoker.BeginInvoke(New Action(
                Sub()
                    For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse()
                        If f Is mInvoker OrElse f Is Host OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                        Dim a As Answer
                        SyncLock mAnswers
                            If mAnswers.Count = 0 Then
                                Seen.Add("UNEXPECTED: " & DialogText(f))
                                a = New Answer With {.ButtonText = "Cancel"}
                            Else
                                a = mAnswers.Dequeue()
                            End If
                        End SyncLock
                        Seen.Add(DialogText(f))
                        If a.Fill IsNot Nothing Then a.Fill(f)
                        Dim b = FindButton(f, a.ButtonText)
                        If b Is Nothing Then b = FindButton(f, "OK")
                        If b IsNot Nothing Then b.PerformClick() Else f.Close()
                        Exit For
                    Next
                End Sub))
        Catch
        End Try
    End Sub

    ''' <summary>A dialog's caption and, for a message box, its message.</summary>
    Public Function DialogText(f As Form) As String
        Dim text As String = f.Text
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field IsNot Nothing Then text &= " | " & CStr(field.GetValue(f))
        For Each c As Control In AllControls(f)
            If TypeOf c Is Label OrElse TypeOf c Is TextBox Then text &= " | " & c.Text
        Next
        Return text
    End Function

    Public Function FindButton(f As Control, text As String) As Button
        For Each c As Control In AllControls(f)
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then Return CType(c, Button)
        Next
        Return Nothing
    End Function

    Public Iterator Function AllControls(parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each cc In AllControls(c)
                Yield cc
            Next
        Next
    End Function

End Module
