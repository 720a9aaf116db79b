' Stand-in for StedySoft.SenseSDK's touch list: a scrolling vertical list of rows. A
' SensePanelMoreItem shows its Children under it when clicked, and hides them on a second click.

Namespace StedySoft.SenseSDK

    ''' <summary>A scrolling vertical list of rows, laid out from top to bottom.</summary>
    Public Class SenseListControl
        Inherits Panel

        Private ReadOnly rows As New List(Of SensePanelRow)
        Private ReadOnly canvas As New Panel
        Private updating As Boolean
        Private focusedParent As SensePanelMoreItem

        Public Property MinimumMovement As Integer

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            AutoScroll = True
            BackColor = Color.White
            Controls.Add(canvas)
        End Sub

        Public Sub AddItem(ByVal item As SensePanelRow)
            item.List = Me
            rows.Add(item)
            Relayout()
        End Sub

        Public Sub Clear()
            rows.Clear()
            Relayout()
        End Sub

        Public Sub BeginUpdate()
            updating = True
        End Sub

        Public Sub EndUpdate()
            updating = False
            Relayout()
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return rows.Count
            End Get
        End Property

        Public Function Item(ByVal index As Integer) As SensePanelRow
            Return rows(index)
        End Function

        Public Sub ScrollIntoView(ByVal item As SensePanelRow)
            AutoScrollPosition = New Point(0, item.Top)
        End Sub

        ''' <summary>The row that holds the item clicked last.</summary>
        Public ReadOnly Property ParentFocusedItem() As SensePanelMoreItem
            Get
                Return focusedParent
            End Get
        End Property

        Friend Sub RowClicked(ByVal row As SensePanelRow)
            focusedParent = row.ParentItem
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Relayout()
        End Sub

        Friend Sub Relayout()
            If updating Then Return
            canvas.SuspendLayout()
            canvas.Controls.Clear()
            Dim y As Integer = 0
            Place(rows, 0, y)
            canvas.SetBounds(0, AutoScrollPosition.Y, Math.Max(0, ClientSize.Width - SystemInformation.VerticalScrollBarWidth), y)
            canvas.ResumeLayout()
        End Sub

        Private Sub Place(ByVal items As IList(Of SensePanelRow), ByVal indent As Integer, ByRef y As Integer)
            For Each row As SensePanelRow In items
                If row.Visible Then
                    row.SetBounds(indent, y, ClientSize.Width - SystemInformation.VerticalScrollBarWidth - indent, row.Height)
                    canvas.Controls.Add(row)
                    y += row.Height
                    Dim more As SensePanelMoreItem = TryCast(row, SensePanelMoreItem)
                    If more IsNot Nothing AndAlso more.Expanded Then Place(more.Children, indent + 10, y)
                End If
            Next
        End Sub
    End Class

    ''' <summary>What every row of a SenseListControl shares: its list, the row holding it, and Visible.</summary>
    Public MustInherit Class SensePanelRow
        Inherits SenseTouchControl

        Friend List As SenseListControl
        Friend ParentItem As SensePanelMoreItem
        Private shown As Boolean = True

        Public Sub New()
            BackColor = Color.White
        End Sub

        Protected Overrides ReadOnly Property DefaultSize() As Size
            Get
                Return New Size(240, 40)
            End Get
        End Property

        Public Shadows Property Visible() As Boolean
            Get
                Return shown
            End Get
            Set(ByVal value As Boolean)
                shown = value
                If Owner() IsNot Nothing Then Owner().Relayout()
            End Set
        End Property

        Friend Function Owner() As SenseListControl
            If ParentItem IsNot Nothing Then Return ParentItem.Owner()
            Return List
        End Function

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            If Owner() IsNot Nothing Then Owner().RowClicked(Me)
            Clicked()
        End Sub

        Protected Overridable Sub Clicked()
        End Sub
    End Class

    ''' <summary>A row with a primary and a secondary text.</summary>
    Public MustInherit Class SensePanelTextRow
        Inherits SensePanelRow

        Private primary As String = ""
        Private secondary As String = ""

        Public Property PrimaryText() As String
            Get
                Return primary
            End Get
            Set(ByVal value As String)
                primary = value
                Invalidate()
            End Set
        End Property

        Public Property SecondaryText() As String
            Get
                Return secondary
            End Get
            Set(ByVal value As String)
                secondary = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Draws the primary text in bold over the secondary text, which wraps.</summary>
        Protected Sub DrawTexts(ByVal g As Graphics, ByVal left As Integer, ByVal flags As TextFormatFlags)
            Dim bold As New Font(Font, FontStyle.Bold)
            TextRenderer.DrawText(g, primary, bold, New Rectangle(left, 2, Width - left - 4, bold.Height), Color.Black, flags)
            TextRenderer.DrawText(g, secondary, Font, New Rectangle(left, 4 + bold.Height, Width - left - 4, Height - bold.Height - 6), Color.DimGray, flags Or TextFormatFlags.WordBreak)
        End Sub
    End Class

    ''' <summary>A row with two lines of text; a click raises OnClick.</summary>
    Public Class SensePanelItem
        Inherits SensePanelTextRow


        Public Shadows Event OnClick(ByVal sender As Object)

        Public Property PrimaryTextAlignment As DrawingCE.SenseAPIs.SenseFont.PanelTextAlignment = DrawingCE.SenseAPIs.SenseFont.PanelTextAlignment.Center
        Public Property SecondaryTextAlignment As DrawingCE.SenseAPIs.SenseFont.PanelTextAlignment = DrawingCE.SenseAPIs.SenseFont.PanelTextAlignment.Center
        Public Property PrimaryTextLineHeight As DrawingCE.SenseAPIs.SenseFont.PanelTextLineHeight
        Public Property ShowSeparator As Boolean = True

        Protected Overrides Sub Clicked()
            RaiseEvent OnClick(Me)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim flags As TextFormatFlags = TextFormatFlags.Left
            If PrimaryTextAlignment = DrawingCE.SenseAPIs.SenseFont.PanelTextAlignment.Center Then flags = TextFormatFlags.HorizontalCenter
            DrawTexts(e.Graphics, 4, flags)
            If ShowSeparator Then e.Graphics.DrawLine(Pens.LightGray, 0, Height - 1, Width, Height - 1)
        End Sub
    End Class

    ''' <summary>A row with a thumbnail whose Children show under it after a click.</summary>
    Public Class SensePanelMoreItem
        Inherits SensePanelTextRow

        Private picture As Image
        Friend Expanded As Boolean
        Public ReadOnly Children As ChildCollection

        Public Sub New()
            Children = New ChildCollection(Me)
        End Sub

        Public Property Thumbnail() As Image
            Get
                Return picture
            End Get
            Set(ByVal value As Image)
                picture = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub Clicked()
            Expanded = Not Expanded
            If Owner() IsNot Nothing Then Owner().Relayout()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim left As Integer = 4
            If picture IsNot Nothing Then
                e.Graphics.DrawImage(picture, 2, 4, Height - 8, Height - 8)
                left = Height
            End If
            DrawTexts(e.Graphics, left, TextFormatFlags.Left)
            TextRenderer.DrawText(e.Graphics, If(Expanded, "▲", "▼"), Font, New Point(Width - 16, 4), Color.Gray)
            e.Graphics.DrawLine(Pens.LightGray, 0, Height - 1, Width, Height - 1)
        End Sub

        ''' <summary>The rows under a SensePanelMoreItem; each knows the row that holds it.</summary>
        Public Class ChildCollection
            Inherits System.Collections.ObjectModel.Collection(Of SensePanelRow)

            Private ReadOnly holder As SensePanelMoreItem

            Friend Sub New(ByVal holder As SensePanelMoreItem)
                Me.holder = holder
            End Sub

            Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As SensePanelRow)
                item.ParentItem = holder
                MyBase.InsertItem(index, item)
            End Sub
        End Class
    End Class

    ''' <summary>A section title.</summary>
    Public Class SensePanelDividerItem
        Inherits SensePanelRow

        Public Sub New(ByVal name As String, ByVal text As String)
            Me.Name = name
            Me.Text = text
            Height = 22
            BackColor = Color.LightSteelBlue
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            TextRenderer.DrawText(e.Graphics, Text, New Font(Font, FontStyle.Bold), ClientRectangle, Color.Black, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

    ''' <summary>A labelled text entry.</summary>
    Public Class SensePanelTextboxItem
        Inherits SensePanelRow

        Private ReadOnly box As New TextBox
        Private label As String = ""

        Public Sub New()
            Height = 48
            box.Dock = DockStyle.Bottom
            Controls.Add(box)
        End Sub

        Public Property LabelText() As String
            Get
                Return label
            End Get
            Set(ByVal value As String)
                label = value
                Invalidate()
            End Set
        End Property

        Public Overrides Property Text() As String
            Get
                Return box.Text
            End Get
            Set(ByVal value As String)
                box.Text = value
            End Set
        End Property

        Public Property PasswordChar() As Char
            Get
                Return box.PasswordChar
            End Get
            Set(ByVal value As Char)
                box.PasswordChar = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            TextRenderer.DrawText(e.Graphics, label, New Font(Font, FontStyle.Bold), New Point(2, 2), Color.Black)
        End Sub
    End Class

    ''' <summary>A numeric setting.</summary>
    Public Class SensePanelNumericItem
        Inherits SensePanelRow

        Public Property Value As Integer
    End Class

End Namespace
