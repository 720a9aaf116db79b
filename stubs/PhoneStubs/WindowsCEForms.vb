' Stand-in for Microsoft.WindowsCE.Forms.Notification, the phone shell's pop-up notification:
' a small window with the caption, the text without its tags and the text's submit button.
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace Microsoft.WindowsCE.Forms

    ''' <summary>
    ''' These args have no Response property, unlike the platform's ResponseSubmittedEventArgs,
    ''' whose Response carries the submitted form's values.
    ''' </summary>
    Public Class ResponseSubmittedEventArgs
        Inherits EventArgs
    End Class

    Public Class Notification
        Inherits Component

        Private window As Form

        Public Property Caption As String = ""
        Public Property Text As String = ""
        Public Property Icon As Icon

        Public Event ResponseSubmitted(ByVal sender As Object, ByVal e As ResponseSubmittedEventArgs)

        Public Property Visible() As Boolean
            Get
                Return window IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If window IsNot Nothing Then window.Close()
                window = Nothing
                If value Then Pop()
            End Set
        End Property

        Private Sub Pop()
            window = New Form With {.Text = Caption, .Icon = Icon, .TopMost = True, .ShowInTaskbar = False, .ClientSize = New Size(240, 110)}
            Dim body As String = Regex.Replace(Regex.Replace(Text, "<br\s*/?>", Environment.NewLine), "<[^>]*>", "")
            window.Controls.Add(New Label With {.Text = body.Trim(), .Dock = DockStyle.Fill})
            Dim submit As Match = Regex.Match(Text, "type=['""]submit['""][^>]*value=['""]([^'""]*)")
            If submit.Success Then
                Dim button As New Button With {.Text = submit.Groups(1).Value, .Dock = DockStyle.Bottom}
                AddHandler button.Click, Sub() RaiseEvent ResponseSubmitted(Me, New ResponseSubmittedEventArgs)
                window.Controls.Add(button)
            End If
            window.Show()
        End Sub
    End Class

End Namespace
