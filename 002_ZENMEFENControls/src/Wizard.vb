''' <summary>
''' How a wizard page is laid out by its host: NotSet pages fill the page area, STYLE_TITLE pages
''' sit below the title bar.
''' </summary>
Public Enum enumWizardPanelType
    NotSet = 0
    STYLE_TITLE = 1
End Enum

''' <summary>
''' The wizard's button bar. It shows one page of WizardPanels at a time, moves with Back and Next
''' (raising BeforeSwitchPages, which may cancel the move, and AfterSwitchPages), raises
''' FinishClick and CancelClick, and takes each page's Has*Button and *ButtonText settings. A
''' process panel with a label and a progress bar can cover the buttons while work runs.
''' </summary>
Public Class Wizard
    Inherits UserControl

    ''' <summary>
    ''' sender is the page being left and id is the page at the requested index. A handler may set
    ''' Cancel to keep the current page, or change e to another index, which the setter range-checks
    ''' again; id still names the page first requested.
    ''' </summary>
    Public Event BeforeSwitchPages(ByVal sender As WizardPanel, ByVal id As WizardPanel, ByRef Cancel As Boolean, ByRef e As Integer)
    ''' <summary>
    ''' This is raised after the new page is shown, with id the page actually shown. Cancel is
    ''' always False here, and any change a handler makes to Cancel or e is ignored.
    ''' </summary>
    Public Event AfterSwitchPages(ByVal sender As WizardPanel, ByVal id As WizardPanel, ByRef Cancel As Boolean, ByRef e As Integer)
    Public Event CancelClick()
    Public Event FinishClick()

    ''' <summary>
    ''' WithEvents lets OnPanelAdded and OnPanelRemoved handle the collection's OnItemAdded and
    ''' OnItemRemoved events. Those handlers keep _selectedIndex and page visibility in step with
    ''' the collection.
    ''' </summary>
    Private WithEvents _panels As New WizardPanelCollection
    ''' <summary>
    ''' A value of -1 means no page is current. While the collection is empty this field holds any
    ''' value given to SelectedPanelIndex. If that value is past the end, no page is current, so
    ''' every page stays hidden and the navigation buttons stay disabled until enough pages are
    ''' added.
    ''' </summary>
    Private _selectedIndex As Integer = -1
    ''' <summary>
    ''' The default is True to match pnlProcess being hidden in the constructor.
    ''' </summary>
    Private _processHidden As Boolean = True
    Private _topImage As Image

    Friend WithEvents btnHelp As Button
    Friend WithEvents btnBack As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents btnFinish As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents picTop As PictureBox
    Friend WithEvents pnlProcess As Panel
    Private _processLabel As Label
    Private _progressBar As ProgressBar

    Public Sub New()
        Me.btnHelp = New Button : Me.btnBack = New Button : Me.btnNext = New Button
        Me.btnFinish = New Button : Me.btnCancel = New Button
        Me.picTop = New PictureBox : Me.pnlProcess = New Panel
        Me._processLabel = New Label : Me._progressBar = New ProgressBar
        Me.SuspendLayout()
        Me.Size = New Size(600, 58)
        Me.picTop.SetBounds(4, 4, 50, 50)
        Me.picTop.SizeMode = PictureBoxSizeMode.Zoom
        Me.btnHelp.SetBounds(60, 18, 75, 23) : Me.btnHelp.Text = "Help"
        Me.btnHelp.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        ' The four buttons are 75 wide and step 81 apart, leaving 6-pixel gaps. With width 600,
        ' iLeft starts at 600 - 324 - 6 = 270, giving lefts of 270, 351, 432 and 513, so Cancel
        ' ends at 588. The right anchor keeps that margin when the control is resized.
        Dim iLeft As Integer = Me.Width - 4 * 81 - 6
        For Each oButton As Button In New Button() {Me.btnBack, Me.btnNext, Me.btnFinish, Me.btnCancel}
            oButton.SetBounds(iLeft, 18, 75, 23)
            oButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            iLeft += 81
        Next
        Me._processLabel.Dock = DockStyle.Fill
        Me._processLabel.TextAlign = ContentAlignment.MiddleLeft
        Me._progressBar.Dock = DockStyle.Bottom
        Me._progressBar.Height = 16
        Me.pnlProcess.Dock = DockStyle.Fill
        Me.pnlProcess.BackColor = SystemColors.Info
        Me.pnlProcess.Visible = False
        ' The label is added before the bar, so it is in front in the z-order and docked last. It
        ' therefore fills the space left above the bottom-docked bar.
        Me.pnlProcess.Controls.AddRange(New Control() {Me._processLabel, Me._progressBar})
        ' pnlProcess is docked Fill over the whole control but starts hidden. ProcessPanelHidden
        ' brings it to the front when shown, so it then covers the image and buttons.
        Me.Controls.AddRange(New Control() {Me.pnlProcess, Me.picTop, Me.btnHelp, Me.btnBack, Me.btnNext, Me.btnFinish, Me.btnCancel})
        Me.ResumeLayout(False)
        ' With no pages yet, this call leaves Back, Next, Finish and Cancel disabled.
        Me.UpdateWizardButtons()
    End Sub

    Public ReadOnly Property WizardPanels() As WizardPanelCollection
        Get
            Return _panels
        End Get
    End Property

    ''' <summary>
    ''' Moving to another page raises BeforeSwitchPages (Cancel keeps the current page, e may name
    ''' another target index), shows the new page, hides the others and raises AfterSwitchPages.
    ''' An index given before the pages are added is kept until they are.
    ''' </summary>
    Public Property SelectedPanelIndex() As Integer
        Get
            Return _selectedIndex
        End Get
        Set(ByVal value As Integer)
            ' Without pages the index is stored unchecked and no events are raised; OnPanelAdded
            ' shows the pages later.
            If _panels.Count = 0 Then
                _selectedIndex = value
                Exit Property
            End If
            ' An out-of-range index is ignored without error. This is why Back on the first page,
            ' or Next on the last, does nothing.
            If value < 0 OrElse value >= _panels.Count Then Exit Property
            Dim oOld As WizardPanel = Me.CurrentPanel
            Dim bCancel As Boolean = False
            ' Switch events are raised only when there is a current page and the target differs
            ' from it. The first selection, and reselecting the current page, skip them.
            If oOld IsNot Nothing AndAlso oOld IsNot _panels(value) Then
                RaiseEvent BeforeSwitchPages(oOld, _panels(value), bCancel, value)
                ' value is checked again because the handler may have changed e to an index
                ' outside the collection.
                If bCancel OrElse value < 0 OrElse value >= _panels.Count Then Exit Property
            End If
            _selectedIndex = value
            Me.ShowSelectedPanel()
            ' This compares against the possibly redirected index. If the handler sent e back to
            ' the current page, no AfterSwitchPages is raised.
            If oOld IsNot Nothing AndAlso oOld IsNot _panels(value) Then
                RaiseEvent AfterSwitchPages(oOld, _panels(value), bCancel, value)
            End If
        End Set
    End Property

    Private ReadOnly Property CurrentPanel() As WizardPanel
        Get
            If _selectedIndex >= 0 AndAlso _selectedIndex < _panels.Count Then Return _panels(_selectedIndex)
            Return Nothing
        End Get
    End Property

    Private Sub ShowSelectedPanel()
        For Each oPanel As WizardPanel In _panels
            ' When CurrentPanel is Nothing, every page ends up hidden.
            oPanel.Visible = (oPanel Is Me.CurrentPanel)
        Next
        Me.UpdateWizardButtons()
    End Sub

    ''' <summary>
    ''' Applies the current page's button settings and texts and its top image.
    ''' </summary>
    Public Sub UpdateWizardButtons()
        Dim oPanel As WizardPanel = Me.CurrentPanel
        ' The Help button follows the wizard's own flags rather than the page's, and it is set
        ' even when no page is current.
        Me.btnHelp.Visible = _showHelpButton
        Me.btnHelp.Enabled = _enableHelpButton
        If oPanel Is Nothing Then
            For Each oButton As Button In New Button() {Me.btnBack, Me.btnNext, Me.btnFinish, Me.btnCancel}
                oButton.Enabled = False
            Next
            Me.picTop.Image = _topImage
            Exit Sub
        End If
        Me.btnBack.Text = oPanel.PreviousButtonText
        Me.btnNext.Text = oPanel.NextButtonText
        Me.btnFinish.Text = oPanel.FinishButtonText
        Me.btnCancel.Text = oPanel.CancelButtonText
        ' Each page flag is combined with the page's position. On the first page Back stays
        ' disabled, and on the last page Next does. For example, with 3 pages at index 2, Next is
        ' off even if HasNextButton is True.
        Me.btnBack.Enabled = oPanel.HasPreviousButton AndAlso _selectedIndex > 0
        Me.btnNext.Enabled = oPanel.HasNextButton AndAlso _selectedIndex < _panels.Count - 1
        Me.btnFinish.Enabled = oPanel.HasFinishButton
        Me.btnCancel.Enabled = oPanel.HasCancelButton
        ' A page without its own TopImage shows the wizard's TopImage.
        If oPanel.TopImage IsNot Nothing Then Me.picTop.Image = oPanel.TopImage Else Me.picTop.Image = _topImage
    End Sub

    Private Sub OnPanelAdded(ByVal Index As Integer) Handles _panels.OnItemAdded
        ' Each added page gets this wizard as ParentControl. The first page added becomes current
        ' without going through SelectedPanelIndex, so no switch events are raised.
        _panels(Index).ParentControl = Me
        If _selectedIndex < 0 Then _selectedIndex = 0
        Me.ShowSelectedPanel()
    End Sub

    Private Sub OnPanelRemoved() Handles _panels.OnItemRemoved
        ' The index is clamped to the last page, and removing the only page leaves -1. Removing
        ' the current page from the middle keeps the index, so the next page takes its place
        ' without switch events.
        If _selectedIndex >= _panels.Count Then _selectedIndex = _panels.Count - 1
        Me.ShowSelectedPanel()
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        ' Navigation goes through SelectedPanelIndex so that the switch events and the range check
        ' apply.
        Me.SelectedPanelIndex = _selectedIndex - 1
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        Me.SelectedPanelIndex = _selectedIndex + 1
    End Sub

    Private Sub btnFinish_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFinish.Click
        RaiseEvent FinishClick()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        RaiseEvent CancelClick()
    End Sub

#Region "Process panel"
    ''' <summary>
    ''' Covers the buttons with the process panel showing sMessage; bShowProgress shows the
    ''' progress bar, reset to 0 (with iMaximum as its maximum when above 0).
    ''' </summary>
    Public Sub ShowProcessPanel(ByVal bShowProgress As Boolean, ByVal iMaximum As Integer, ByVal sMessage As String)
        Me._progressBar.Visible = bShowProgress
        ' Value is reset before Maximum is set. An iMaximum of 0 or less keeps the previous
        ' maximum.
        Me._progressBar.Value = 0
        If iMaximum > 0 Then Me._progressBar.Maximum = iMaximum
        Me._processLabel.Text = sMessage
        Me.ProcessPanelHidden = False
        ' Refresh repaints the panel at once, so the message appears even if the caller keeps the
        ' UI thread busy right afterwards.
        Me.pnlProcess.Refresh()
    End Sub

    Public Property ProcessPanelHidden() As Boolean
        Get
            Return _processHidden
        End Get
        Set(ByVal value As Boolean)
            _processHidden = value
            Me.pnlProcess.Visible = Not value
            ' The panel is docked Fill behind the image and buttons. BringToFront puts it on top
            ' so that it hides them.
            If Not value Then Me.pnlProcess.BringToFront()
        End Set
    End Property

    ''' <summary>
    ''' The label and progress bar are exposed so callers can update the message and the progress
    ''' value directly while work runs.
    ''' </summary>
    Public ReadOnly Property ProcessLabel() As Label
        Get
            Return _processLabel
        End Get
    End Property

    Public ReadOnly Property ProgressBar() As ProgressBar
        Get
            Return _progressBar
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Field initializers run before the constructor body, so these fields are already True when
    ''' New calls UpdateWizardButtons.
    ''' </summary>
    Private _enableHelpButton As Boolean = True
    Private _showHelpButton As Boolean = True

    Public Property EnableHelpButton() As Boolean
        Get
            Return _enableHelpButton
        End Get
        Set(ByVal value As Boolean)
            _enableHelpButton = value
            ' Each setter reapplies the button state at once rather than waiting for a page
            ' switch.
            Me.UpdateWizardButtons()
        End Set
    End Property

    Public Property ShowHelpButton() As Boolean
        Get
            Return _showHelpButton
        End Get
        Set(ByVal value As Boolean)
            _showHelpButton = value
            Me.UpdateWizardButtons()
        End Set
    End Property

    Public Property TopImage() As Image
        Get
            Return _topImage
        End Get
        Set(ByVal value As Image)
            _topImage = value
            Me.UpdateWizardButtons()
        End Set
    End Property
End Class
