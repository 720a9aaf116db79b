' Stand-in for StedySoft.SenseSDK.DrawingCE.SenseAPIs, the kit's message box and font settings.

Namespace StedySoft.SenseSDK

    Public Enum SenseMessageBoxButtons
        OK
    End Enum

    Namespace DrawingCE

        Public Class SenseAPIs

            Public Class SenseFont
                Public Enum PanelTextAlignment
                    Left
                    Center
                End Enum

                Public Enum PanelTextLineHeight
                    [Single]
                End Enum
            End Class

            ''' <summary>A modal box with the text and an OK button.</summary>
            Public Class SenseMessageBox
                Public Shared Function Show(ByVal text As String, ByVal caption As String, Optional ByVal buttons As SenseMessageBoxButtons = SenseMessageBoxButtons.OK) As DialogResult
                    Using box As New Form
                        Dim ok As New Button
                        box.Text = caption
                        box.FormBorderStyle = FormBorderStyle.FixedDialog
                        box.StartPosition = FormStartPosition.CenterScreen
                        box.ClientSize = New Size(220, 110)
                        ok.Text = "OK"
                        ok.Dock = DockStyle.Bottom
                        ok.DialogResult = DialogResult.OK
                        box.Controls.Add(New Label With {.Text = text, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
                        box.Controls.Add(ok)
                        box.AcceptButton = ok
                        Return box.ShowDialog()
                    End Using
                End Function
            End Class

        End Class

    End Namespace

End Namespace
