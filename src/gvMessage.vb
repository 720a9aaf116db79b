''' <summary>
''' Holds one message record as public text fields and three Boolean flags, filled by the
''' constructor, whose omitted arguments default to empty strings or False. Text lines are appended
''' to smslines one at a time with addSMSLine. Sorting works through IComparable, ordering messages
''' by startTime compared as text.
''' </summary>
Public Class gvMessage
    Implements IComparable
    Public id As String
    Public phoneNumber As String
    Public displayNumber As String
    Public friendlyName As String
    ''' <summary>
    ''' This is the sort key for CompareTo, so its text form decides the order.
    ''' </summary>
    Public startTime As String
    Public displayStartDateTime As String
    Public displayStartTime As String
    Public relativeStartTime As String
    Public note As String
    Public star As String
    Public labels As String
    Public type As String
    Public children As String
    Public gcmessagelocation As String
    Public gcmessagetext As String
    Public isRead As Boolean
    Public isSpam As Boolean
    Public isTrash As Boolean
    ''' <summary>
    ''' Each entry is a String array whose indices 0, 1 and 2 hold sender name, timestamp and text.
    ''' </summary>
    Public smslines As New ArrayList
    Public Sub New( _
    ByVal id As String, _
    Optional ByVal phoneNumber As String = "", _
    Optional ByVal displayNumber As String = "", _
    Optional ByVal startTime As String = "", _
    Optional ByVal displayStartDateTime As String = "", _
    Optional ByVal displayStartTime As String = "", _
    Optional ByVal relativeStartTime As String = "", _
    Optional ByVal note As String = "", _
    Optional ByVal star As String = "", _
    Optional ByVal labels As String = "", _
    Optional ByVal type As String = "", _
    Optional ByVal children As String = "", _
    Optional ByVal gcmessagelocation As String = "", _
    Optional ByVal gcmessagetext As String = "", _
    Optional ByVal isRead As Boolean = False, _
    Optional ByVal isSpam As Boolean = False, _
    Optional ByVal isTrash As Boolean = False, _
    Optional ByVal friendlyName As String = "", _
    Optional ByVal smslines As ArrayList = Nothing)
        Me.id = id
        Me.phoneNumber = phoneNumber
        Me.displayNumber = displayNumber
        Me.friendlyName = friendlyName
        Me.startTime = startTime
        Me.displayStartDateTime = displayStartDateTime
        Me.displayStartTime = displayStartTime
        Me.relativeStartTime = relativeStartTime
        Me.note = note
        Me.star = star
        Me.labels = labels
        Me.type = type
        Me.children = children
        Me.gcmessagelocation = gcmessagelocation
        Me.gcmessagetext = gcmessagetext
        Me.isRead = isRead
        Me.isSpam = isSpam
        Me.isTrash = isTrash
        ' A supplied list is stored by reference, so the caller and this message share it.
        ' Otherwise the field keeps its own new empty ArrayList.
        If smslines IsNot Nothing Then Me.smslines = smslines
    End Sub
    Public Sub addSMSLine( _
    ByVal fromName As String, _
    ByVal timeStamp As String, _
    ByVal [text] As String)

        ' The upper bound 3 gives four slots, and only the first three are filled.
        Dim tempArray(3) As String
        tempArray(0) = fromName
        tempArray(1) = timeStamp
        tempArray(2) = [text]
        smslines.Add(tempArray)
      End Sub
      Public Overrides Function ToString() As String
        ' gcmessagelocation, gcmessagetext and smslines are left out of this text.
        Return "Message data: " & id & ", " & phoneNumber & ", " & displayNumber & ", " & friendlyName & ", " & startTime & ", " & displayStartDateTime & ", " & displayStartTime & ", " & relativeStartTime & ", " & note & ", " & star & ", " & labels & ", " & type & ", " & children & ", " & isRead.ToString & ", " & isSpam.ToString & ", " & isTrash.ToString
    End Function
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        ' A Nothing argument also fails the TypeOf test, so it throws too.
        If Not (TypeOf obj Is gvMessage) Then Throw New Exception("Object is not gvMessage")
        Dim gvo As gvMessage = CType(obj, gvMessage)
        ' This compares strings, not times, so "10" sorts before "9" because "1" precedes "9".
        CompareTo = startTime.CompareTo(gvo.startTime)
        If CompareTo = 0 Then CompareTo = startTime.CompareTo(gvo.startTime)

    End Function
End Class
