''' <summary>
''' A small window that shows what the program is waiting for, optionally with a progress bar and a
''' Cancel button that the waiting loop polls through CancelRequested.
''' </summary>
Public Class frmWait
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Private _cancelRequested As Boolean

    Public Sub New()
        Me.lblMessage = New System.Windows.Forms.Label
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Size = New System.Drawing.Size(360, 36)
        Me.ProgressBar.Location = New System.Drawing.Point(12, 54)
        Me.ProgressBar.Size = New System.Drawing.Size(360, 18)
        Me.btnCancel.Location = New System.Drawing.Point(297, 80)
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.Text = "Cancel"
        Me.ClientSize = New System.Drawing.Size(384, 114)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.btnCancel)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Shows the window with the message. bShowProgress adds the progress bar and the Cancel button.
    ''' </summary>
    Public Shared Function ShowWait(ByVal sMessage As String, ByVal owner As System.Windows.Forms.Form, ByVal bShowProgress As Boolean) As frmWait
        Dim oWait As New frmWait()
        oWait.ProgressBar.Visible = bShowProgress
        oWait.btnCancel.Visible = bShowProgress
        If owner Is Nothing Then oWait.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        oWait.Show(owner)
        oWait.SetMessage(sMessage, True)
        Return oWait
    End Function

    ''' <summary>
    ''' Changes the message; bRefresh repaints at once and lets a pending Cancel click through.
    ''' </summary>
    Public Sub SetMessage(ByVal sMessage As String, ByVal bRefresh As Boolean)
        Me.lblMessage.Text = sMessage
        If bRefresh Then
            Me.Refresh()
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    Public ReadOnly Property CancelRequested() As Boolean
        Get
            System.Windows.Forms.Application.DoEvents()
            Return _cancelRequested
        End Get
    End Property

    Private Sub OnCancelClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        _cancelRequested = True
    End Sub

End Class
