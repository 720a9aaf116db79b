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
        ' Exit ends the loop with Application.Exit; the next test gets it back.
        Do
            Application.Run()
        Loop
    End Sub

    Private Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If box.Modal Then
                Boxes.Add(If(box.Controls.OfType(Of Label).FirstOrDefault()?.Text, box.Text))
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

''' <summary>Ways into the program's screens that a user has by tapping.</summary>
Public Module Screens
    Public Sub MenuClick(ByVal screen As Form, ByVal text As String)
        Dim items As New Stack(Of MenuItem)(screen.Menu.MenuItems.Cast(Of MenuItem))
        While items.Count > 0
            Dim item As MenuItem = items.Pop()
            If item.Text = text Then
                item.PerformClick()
                Return
            End If
            For Each child As MenuItem In item.MenuItems
                items.Push(child)
            Next
        End While
        Throw New ArgumentException("no menu item " & text)
    End Sub

    Public Function Header(ByVal main As Form1) As String
        Dim combo As StedySoft.SenseSDK.SenseComboControl = main.Controls.OfType(Of StedySoft.SenseSDK.SenseComboControl).Single()
        Return combo.Items(combo.SelectedIndex).Text
    End Function

    ''' <summary>Picks an item of the main screen's header, as the user does.</summary>
    Public Sub ChoosePage(ByVal main As Form1, ByVal index As Integer)
        Ui.Invoke(main.Controls.OfType(Of StedySoft.SenseSDK.SenseComboControl).Single(), "Choose", index)
    End Sub

    Public Function List(ByVal screen As Control) As StedySoft.SenseSDK.SenseListControl
        For Each child As Control In screen.Controls
            If TypeOf child Is StedySoft.SenseSDK.SenseListControl Then Return child
            Dim found As StedySoft.SenseSDK.SenseListControl = List(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>The list's rows, a message row's children after it, as the user sees them opened.</summary>
    Public Function Rows(ByVal screen As Control) As List(Of StedySoft.SenseSDK.SensePanelRow)
        Dim all As New List(Of StedySoft.SenseSDK.SensePanelRow)
        Dim theList As StedySoft.SenseSDK.SenseListControl = List(screen)
        For i As Integer = 0 To theList.Count - 1
            AddRow(all, theList.Item(i))
        Next
        Return all
    End Function

    Private Sub AddRow(ByVal all As List(Of StedySoft.SenseSDK.SensePanelRow), ByVal row As StedySoft.SenseSDK.SensePanelRow)
        all.Add(row)
        If TypeOf row Is StedySoft.SenseSDK.SensePanelMoreItem Then
            For Each child As StedySoft.SenseSDK.SensePanelRow In CType(row, StedySoft.SenseSDK.SensePanelMoreItem).Children
                AddRow(all, child)
            Next
        End If
    End Sub

    ''' <summary>The first row of the screen whose primary text or divider text is the given one.</summary>
    Public Function Row(ByVal screen As Control, ByVal text As String, Optional ByVal after As Object = Nothing) As Object
        Dim all As List(Of StedySoft.SenseSDK.SensePanelRow) = Rows(screen)
        If after IsNot Nothing Then all = all.Skip(all.IndexOf(after)).ToList()
        Return all.First(Function(r) Label(r) = text)
    End Function

    Public Function Label(ByVal row As Object) As String
        If TypeOf row Is StedySoft.SenseSDK.SensePanelTextRow Then Return row.PrimaryText
        Return row.Text
    End Function
End Module

''' <summary>A press and a release, for controls that tell a long press from a short one.</summary>
Public Module Presses
    Public Sub Press(ByVal target As Control, ByVal method As String)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
    End Sub
End Module
