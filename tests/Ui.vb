Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests' screen work on one thread with a message loop, as the program runs, and closes
''' the modal boxes that it opens from a timer on that thread, keeping their texts in Boxes.
''' </summary>
Public Module Ui
    Public ReadOnly Boxes As New List(Of String)
    Private ReadOnly ready As New ManualResetEvent(False)
    Private host As Control

    ''' <summary>Starts the screen thread on first use: a type initializer can't, as that thread reads this module.</summary>
    Private Function Screen() As Control
        SyncLock ready
            If host Is Nothing Then
                Dim thread As New Thread(AddressOf MessageLoop)
                thread.IsBackground = True
                thread.SetApartmentState(ApartmentState.STA)
                thread.Start()
                ready.WaitOne()
            End If
        End SyncLock
        Return host
    End Function

    Private Sub MessageLoop()
        Dim created As New Control
        Dim handle As IntPtr = created.Handle
        host = created
        Dim closer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler closer.Tick, AddressOf CloseBoxes
        closer.Start()
        ready.Set()
        Application.Run()
    End Sub

    Private Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If box.Modal Then
                Boxes.Add(box.Controls.OfType(Of Label).First().Text)
                box.Close()
            End If
        Next
    End Sub

    ''' <summary>Runs the action on the screen thread, and throws what it threw.</summary>
    Public Sub Run(ByVal action As Action)
        Dim failure As Exception = Nothing
        Screen().Invoke(Sub()
                            Try
                                action()
                            Catch ex As Exception
                                failure = ex
                            End Try
                        End Sub)
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public Function [Get](Of T)(ByVal read As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = read())
        Return result
    End Function

    ''' <summary>Lets the screen thread run until the condition holds, or fails after the timeout.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not [Get](condition)
            If DateTime.Now > deadline Then Throw New TimeoutException("condition not met")
            Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>What a tap does: the control's own OnClick.</summary>
    Public Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    Public Function Find(Of T As Control)(ByVal root As Control, ByVal name As String) As T
        Return CType(root.Controls.Find(name, True).First(), T)
    End Function

    Public Function Invoke(ByVal target As Object, ByVal method As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Module
