' Stand-in for StedySoft.SenseSDK, the phone's touch control kit: plain WinForms controls with
' the members that ZENSADEX calls. Like the touch controls they replace, they take no keyboard focus.
Namespace StedySoft.SenseSDK

    ''' <summary>
    ''' What the painted touch controls share: no keyboard focus, a repaint when Text changes, and a
    ''' quick second tap taken as one more tap, as on a keypad.
    ''' </summary>
    Public MustInherit Class SenseTouchControl
        Inherits Control

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            OnClick(e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub
    End Class

    ''' <summary>A push button; Click, MouseDown and MouseUp are the Control's own events.</summary>
    Public Class SenseButtonControl
        Inherits SenseTouchControl

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim r As Rectangle = ClientRectangle
            r.Inflate(-1, -1)
            e.Graphics.FillRectangle(Brushes.Gainsboro, r)
            e.Graphics.DrawRectangle(Pens.Gray, r)
            TextRenderer.DrawText(e.Graphics, Text, Font, r, Color.Black, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

    ''' <summary>A text box.</summary>
    Public Class SenseTextboxControl
        Inherits TextBox
    End Class

    ''' <summary>A title bar showing Text.</summary>
    Public Class SenseHeaderControl
        Inherits SenseTouchControl

        Public Sub New()
            BackColor = Color.DimGray
            ForeColor = Color.White
            Font = New Font(FontFamily.GenericSansSerif, 10, FontStyle.Bold)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

    ''' <summary>A 0 to 100 slider. OnValueChanged is raised when the user moves it, not when code sets Value.</summary>
    Public Class SenseTrackbarControl
        Inherits TrackBar

        Public Shadows Event OnValueChanged(ByVal sender As Object, ByVal value As Integer)

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            Maximum = 100
            TickStyle = TickStyle.None
            AutoSize = False
        End Sub

        Protected Overrides Sub OnScroll(ByVal e As EventArgs)
            MyBase.OnScroll(e)
            RaiseEvent OnValueChanged(Me, Value)
        End Sub
    End Class

    ''' <summary>A drop-down: a click lists the Items, and picking one raises OnSelectedIndexChanged.</summary>
    Public Class SenseComboControl
        Inherits Control

        Public Class Item
            Public ReadOnly Text As String
            Public ReadOnly Value As Object

            Public Sub New(ByVal text As String, ByVal value As Object)
                Me.Text = text
                Me.Value = value
            End Sub
        End Class

        Public ReadOnly Items As New List(Of Item)
        Private index As Integer = -1

        Public Event OnSelectedIndexChanged(ByVal sender As Object, ByVal index As Integer)

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.DimGray
            ForeColor = Color.White
            Font = New Font(FontFamily.GenericSansSerif, 10, FontStyle.Bold)
            Height = 28
        End Sub

        Public Property SelectedIndex() As Integer
            Get
                Return index
            End Get
            Set(ByVal value As Integer)
                index = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            Dim menu As New ContextMenu
            For i As Integer = 0 To Items.Count - 1
                Dim picked As Integer = i
                AddHandler menu.MenuItems.Add(Items(i).Text).Click, Sub() Choose(picked)
            Next
            menu.Show(Me, New Point(0, Height))
        End Sub

        Private Sub Choose(ByVal picked As Integer)
            SelectedIndex = picked
            RaiseEvent OnSelectedIndexChanged(Me, picked)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim caption As String = ""
            If index >= 0 And index < Items.Count Then caption = Items(index).Text
            TextRenderer.DrawText(e.Graphics, caption & "  ▼", Font, ClientRectangle, ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

End Namespace
