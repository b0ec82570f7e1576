''' <summary>
''' Shown when the free edition closes: it tells that this edition profiles no more than 10 packages
''' at a time.
''' </summary>
Public Class frmNagScreen
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    ''' <summary>
    ''' Builds the dialog in code, with no designer file: the label and OK button sit in a 384 by 96
    ''' client area, and the button's right edge is 12 pixels from the right, since 297 + 75 = 372.
    ''' </summary>
    Public Sub New()
        Me.lblMessage = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Size = New System.Drawing.Size(360, 40)
        Me.lblMessage.Text = "Free edition: no more than 10 packages are profiled at a time."
        Me.btnOK.Location = New System.Drawing.Point(297, 60)
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.Text = "OK"
        Me.ClientSize = New System.Drawing.Size(384, 96)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnOK)
        ' AcceptButton lets Enter click OK, which runs OnOKClick.
        Me.AcceptButton = Me.btnOK
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DTS Package Profiler"
    End Sub

    ''' <summary>
    ''' btnOK sets no DialogResult, so this handler closes the form; shown with ShowDialog, Close
    ''' also ends the modal wait.
    ''' </summary>
    Private Sub OnOKClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
