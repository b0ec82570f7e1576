' Wraps a protection-level picker made of a combo box of levels, a description label and a pair of
' password boxes that appear only for some levels. PopulateProtectionCbo rebuilds the combo
' whenever PackageLocation changes, and it keeps the previous choice by its display text. The
' worst antivirus scan entry is offered only when the location is LocalMachine. Selecting an entry
' raises SelectedIndexChanged, which shows that entry's description and shows or hides the
' password boxes. ValidatePassword checks those boxes only while the panel flag is set.
Imports ZENMEFEN.Common

Public Class PackageProtectionLevel

    ''' <summary>
    ''' Starts as LocalService, so the combo filled in the constructor leaves out the worst
    ''' antivirus scan entry. PackageLocation's setter compares against this value before
    ''' rebuilding.
    ''' </summary>
    Private menuPackageLocation As ZENMEFEN.Common.WrapperGlobalDef.enumConnectionLocationType = ZENMEFEN.Common.WrapperGlobalDef.enumConnectionLocationType.LocalService
    ''' <summary>
    ''' Display text of the placeholder entry at index 0, which maps to Invalid. It is also the text
    ''' reselected after a rebuild when nothing was selected before.
    ''' </summary>
    Private mstrDefaultDescription As String = My.Resources.frmPackageProtectionLevel_DefaultDescription
    Private mbolControlsBeingModified As Boolean
    ''' <summary>
    ''' Backing flag for PasswordPanelVisible. ValidatePassword reads this flag rather than the
    ''' controls' own Visible state.
    ''' </summary>
    Private mbolPasswordPanelVisible As Boolean
    Private mbolManageVisibilityOfCtls As Boolean

    Public Property ProtectionPassword() As String
        Get
            ' Only the first box is returned. The setter fills both boxes so that a value set in
            ' code passes the match check in ValidatePassword.
            Return Pass1Box.Text
        End Get
        Set(ByVal value As String)
            Pass1Box.Text = value
            Pass2Box.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the protection level for the package based on the selected value on the combo box
    ''' </summary>
    ''' <value>The selected <see cref="ZENMEFEN.Common.WrapperGlobalDef.enumProtectionLevel" /></value>
    ''' <returns>The selected <see cref="ZENMEFEN.Common.WrapperGlobalDef.enumProtectionLevel" /></returns>
    ''' <remarks></remarks>
    Public Property ProtectionLevel() As ZENMEFEN.Common.WrapperGlobalDef.enumProtectionLevel
        Get
            ' An empty selection reads as Invalid. Otherwise the enum comes from the Value of the
            ' selected ListItem, as added in PopulateProtectionCbo.
            If Me.ProtectionLevelCombo.SelectedItem Is Nothing Then Return WrapperGlobalDef.enumProtectionLevel.Invalid Else Return CType(CType(Me.ProtectionLevelCombo.SelectedItem, ListItem).Value, ZENMEFEN.Common.WrapperGlobalDef.enumProtectionLevel)
        End Get
        Set(ByVal value As ZENMEFEN.Common.WrapperGlobalDef.enumProtectionLevel)
            Try
                Me.mbolControlsBeingModified = True
                ' Each level is selected by its display text, so the resource strings used here
                ' must match those used when the combo is filled. A value not listed in these
                ' cases leaves the selection unchanged.
                Select Case value
                    Case WrapperGlobalDef.enumProtectionLevel.Low
                        ZENMEFEN.Common.ControlsHelper.SetComboItemByText(ProtectionLevelCombo, My.Resources.PackageProtectionLevel_ProtectionLow, True)
                    Case WrapperGlobalDef.enumProtectionLevel.MaximumPassive
                        ZENMEFEN.Common.ControlsHelper.SetComboItemByText(ProtectionLevelCombo, My.Resources.PackageProtectionLevel_ProtectionMaximumPassive, True)
                    Case WrapperGlobalDef.enumProtectionLevel.MaximumActive
                        ZENMEFEN.Common.ControlsHelper.SetComboItemByText(ProtectionLevelCombo, My.Resources.PackageProtectionLevel_ProtectionMaximumActive, True)
                    Case WrapperGlobalDef.enumProtectionLevel.HighWithThreatlistExceptions
                        ZENMEFEN.Common.ControlsHelper.SetComboItemByText(ProtectionLevelCombo, My.Resources.PackageProtectionLevel_ProtectionHighWithThreatListException, True)
                    Case WrapperGlobalDef.enumProtectionLevel.MediumWithThreatlistExceptions
                        ZENMEFEN.Common.ControlsHelper.SetComboItemByText(ProtectionLevelCombo, My.Resources.PackageProtectionLevel_ProtectionMediumWithThreatlistExcept, True)
                    Case WrapperGlobalDef.enumProtectionLevel.WorstAntivirusScan
                        ' Requesting the worst antivirus scan while at LocalService throws, but
                        ' the Catch below swallows the exception, so the previous selection stays.
                        ' The entry is only added at LocalMachine, so PackageLocation has to be
                        ' set to LocalMachine before this level can be chosen.
                        If Me.PackageLocation = ZENMEFEN.Common.WrapperGlobalDef.enumConnectionLocationType.LocalService Then Throw New Exception(My.Resources.PackageProtectionLevel_WorstAntivirusOnlyWithRemotePccmc)
                        ZENMEFEN.Common.ControlsHelper.SetComboItemByText(ProtectionLevelCombo, My.Resources.PackageProtectionLevel_ProtectionWorstAntivirusScan, True)
                    Case WrapperGlobalDef.enumProtectionLevel.Invalid
                        ' Index 0 is the placeholder that PopulateProtectionCbo adds first after
                        ' clearing the list.
                        Me.ProtectionLevelCombo.SelectedIndex = 0
                End Select
            Catch ex As Exception
            Finally
                Me.mbolControlsBeingModified = False
            End Try
        End Set
    End Property

    Public Property PackageLocation() As ZENMEFEN.Common.WrapperGlobalDef.enumConnectionLocationType
        Get
            Return menuPackageLocation
        End Get
        Set(ByVal value As ZENMEFEN.Common.WrapperGlobalDef.enumConnectionLocationType)
            ' Setting the same location again does nothing, which avoids a rebuild and a repeat of
            ' the warning message.
            If value = menuPackageLocation Then Exit Property
            menuPackageLocation = value
            ' The rebuild adds or drops the worst antivirus scan entry and then tries to reselect
            ' the current level by its text.
            Me.PopulateProtectionCbo()
        End Set
    End Property

    ''' <summary>This procedure populates the protection level combo box with items passed that should be
    ''' allowed.</summary>
    Private Sub PopulateProtectionCbo()

        'Let's preserve the selected protection level
        Dim strProtectionLevel As String
        Try
            Me.mbolControlsBeingModified = True 'This flag avoids going un-necessary over the controls while being set
            ' The current choice is remembered by display text because the items are about to be
            ' replaced. With no selection, the placeholder text is used instead.
            If Me.ProtectionLevelCombo.SelectedItem Is Nothing Then strProtectionLevel = Me.mstrDefaultDescription Else strProtectionLevel = CType(Me.ProtectionLevelCombo.SelectedItem, ZENMEFEN.Common.ListItem).Text

            'Empty the list
            Me.ProtectionLevelCombo.Items.Clear()
            'Insert what is passed
            Dim lngIndex As Integer = Me.ProtectionLevelCombo.Items.Add(New ZENMEFEN.Common.ListItem(Me.mstrDefaultDescription, WrapperGlobalDef.enumProtectionLevel.Invalid, My.Resources.frmPackageProtectionLevel_Invalid))
            ' Items appear in the list in the order they are added, placeholder first.
            ' ProtectionLevel reads each item's enum value, and SetDefaultProtectionLevel shows
            ' the item's Tag as its description.
            lngIndex = Me.ProtectionLevelCombo.Items.Add(New ZENMEFEN.Common.ListItem(My.Resources.PackageProtectionLevel_ProtectionLow, WrapperGlobalDef.enumProtectionLevel.Low, My.Resources.frmPackageProtectionLevel_Low))
            lngIndex = Me.ProtectionLevelCombo.Items.Add(New ZENMEFEN.Common.ListItem(My.Resources.PackageProtectionLevel_ProtectionMediumWithThreatlistExcept, WrapperGlobalDef.enumProtectionLevel.MediumWithThreatlistExceptions, My.Resources.frmPackageProtectionLevel_MediumWithExcept))
            lngIndex = Me.ProtectionLevelCombo.Items.Add(New ZENMEFEN.Common.ListItem(My.Resources.PackageProtectionLevel_ProtectionHighWithThreatListException, WrapperGlobalDef.enumProtectionLevel.HighWithThreatlistExceptions, My.Resources.frmPackageProtectionLevel_HighWithExcept))
            lngIndex = Me.ProtectionLevelCombo.Items.Add(New ZENMEFEN.Common.ListItem(My.Resources.PackageProtectionLevel_ProtectionMaximumPassive, WrapperGlobalDef.enumProtectionLevel.MaximumPassive, My.Resources.frmPackageProtectionLevel_MaximumPassive))
            lngIndex = Me.ProtectionLevelCombo.Items.Add(New ZENMEFEN.Common.ListItem(My.Resources.PackageProtectionLevel_ProtectionMaximumActive, WrapperGlobalDef.enumProtectionLevel.MaximumActive, My.Resources.frmPackageProtectionLevel_MaximumActive))
            ' Only LocalMachine gets the worst antivirus scan entry. Every other location,
            ' LocalService included, takes the Else branch, which warns the user if that entry was
            ' the one selected before.
            If Me.PackageLocation = WrapperGlobalDef.enumConnectionLocationType.LocalMachine Then
                lngIndex = Me.ProtectionLevelCombo.Items.Add(New ZENMEFEN.Common.ListItem(My.Resources.PackageProtectionLevel_ProtectionWorstAntivirusScan, WrapperGlobalDef.enumProtectionLevel.WorstAntivirusScan, My.Resources.frmPackageProtectionLevel_WorstAntivirus))
            Else
                'Remote
                If strProtectionLevel = My.Resources.PackageProtectionLevel_ProtectionWorstAntivirusScan Then
                    'This item is not permitted to be chosen please show a message to the user
                    MsgBox(My.Resources.frmPackageProtectionLevel_machineNoLongerPermitted, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Resources.Error_Caption)
                End If
            End If
            'Select the previously selected option
            ZENMEFEN.Common.ControlsHelper.SetComboItemByText(Me.ProtectionLevelCombo, strProtectionLevel, True)
        Catch ex As Exception
        Finally
            Me.mbolControlsBeingModified = False
        End Try
    End Sub


    ''' <summary>We control the visibility of the password panel upon the protection level selected.</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ProtectionLevelCbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProtectionLevelCombo.SelectedIndexChanged
        Try
            ' The description is updated first, and the password panel below then follows the new
            ' level.
            Me.SetDefaultProtectionLevel()
            ' Only MaximumPassive and HighWithThreatlistExceptions need a password. Every other
            ' level, including Invalid when nothing is selected, hides the boxes.
            If Me.ProtectionLevel = ZENMEFEN.Common.WrapperGlobalDef.enumProtectionLevel.MaximumPassive Or Me.ProtectionLevel = ZENMEFEN.Common.WrapperGlobalDef.enumProtectionLevel.HighWithThreatlistExceptions Then
                Me.PasswordPanelVisible = True
            Else
                Me.PasswordPanelVisible = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>This procedure validates the values passed in the password textboxes upon the case.</summary>
    ''' <returns>True when the parameters passed validate OK; false otherwise.</returns>
    Public Function ValidatePassword() As Boolean
        'Is the panel visible?
        If Me.PasswordPanelVisible = True Then
            'Visible means it applies
            'Are both password boxes NOT empty?
            If Me.Pass1Box.Text.Trim = "" Then
                'No entered password
                MsgBox(My.Resources.PackageProtectionLevel_PasswordCannotBeNull, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Resources.Error_Caption)
                ' Pass1Box holding only spaces fails here because of Trim. When the panel flag is
                ' off, none of these checks run and the function returns True.
                Return False
            ElseIf Me.Pass1Box.Text <> "" AndAlso Me.Pass2Box.Text = "" Then
                'No re-written password
                MsgBox(My.Resources.PackageProtectionLevel_PasswordMustBeRewritten, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Resources.Error_Caption)
                ' Reached only when Pass1Box has non-blank text, so an empty confirmation box
                ' fails before any comparison is made.
                Return False
            ElseIf Me.Pass1Box.Text <> Me.Pass2Box.Text Then
                'Text on 1 but wrong on 2
                MsgBox(My.Resources.PackageProtectionLevel_BothPasswordsMustMatch, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Resources.Error_Caption)
                ' The comparison is exact and untrimmed. For example, Pass1 " abc" and Pass2 "abc"
                ' fail here even though both passed the checks above.
                Return False
            End If
        End If
        'Valid
        Return True
    End Function

    Public Property PasswordPanelVisible() As Boolean
        Get
            ' Returns the stored flag, not the controls' Visible property, which reads False while
            ' the control's parent is hidden.
            Return Me.mbolPasswordPanelVisible
        End Get
        Set(ByVal value As Boolean)
            ' Both labels and both boxes are switched together with the flag.
            Me.mbolPasswordPanelVisible = value
            Me.Pass1Label.Visible = value
            Me.Pass2Label.Visible = value
            Me.Pass1Box.Visible = value
            Me.Pass2Box.Visible = value
        End Set
    End Property

    ''' <summary>This procedure shows the description of the selected protection level.</summary>
    ''' <remarks></remarks>
    Private Sub SetDefaultProtectionLevel()
        ' With no selection, the label keeps whatever text it had before.
        If Not Me.ProtectionLevelCombo.SelectedItem Is Nothing Then
            Dim itmSelected As ZENMEFEN.Common.ListItem = CType(Me.ProtectionLevelCombo.SelectedItem, ZENMEFEN.Common.ListItem)
            ' The description shown is the selected item's Tag.
            Me.DescriptionLabel.Text = itmSelected.Tag.ToString()
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Exceptions raised during the first fill are swallowed, so construction still completes.
        Try
            Me.PopulateProtectionCbo() 'This procedure will filter what to show based on what is passed as package location
            ' (if Local then populate with every possible item, else exclude WorstAV scan)
            Me.SetDefaultProtectionLevel()
        Catch ex As Exception

        End Try
    End Sub
End Class
