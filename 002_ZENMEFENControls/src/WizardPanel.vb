''' <summary>
''' A Panel that holds one wizard page's settings: header and sub-header text, an optional top
''' image, the page type, and which navigation buttons appear with their captions. Each text and
''' button setter stores its value and then calls UpdateWizardButtons, which forwards to the Wizard
''' held in ParentControl so it can refresh. Until ParentControl is assigned, changes are only
''' stored. The TopImage, PanelType, Style and ParentControl setters store without notifying. By
''' default Next, Previous and Cancel are shown, Finish is hidden, and captions come from project
''' resources.
''' </summary>
Public Class WizardPanel
    Inherits Panel

    ''' <summary>
    ''' InitializeComponent gives every new panel a zero margin and a 129 by 85 size.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private _hasNextButton As Boolean = True
    Private _hasPreviousButton As Boolean = True
    Private _hasFinishButton As Boolean = False
    Private _hasCancelButton As Boolean = True
    ''' <summary>
    ''' Owning Wizard. While it is Nothing, setter notifications are silently dropped.
    ''' </summary>
    Private _parentControl As Wizard
    Private _panelType As enumWizardPanelType
    ''' <summary>
    ''' Read once when the panel is constructed, so each panel keeps the caption that was current
    ''' then.
    ''' </summary>
    Private _nextButtonText As String = My.Resources.WizardNextButtonText
    Private _previousButtonText As String = My.Resources.WizardPrevButtonText
    Private _finishButtonText As String = My.Resources.WizardFinishButtonText
    Private _cancelButtonText As String = My.Resources.WizardCancelButtonText
    Private _headerText As String = My.Resources.WizardHeaderText
    Private _subHeaderText As String = My.Resources.WizardSubHeaderText
    Private _topImage As Image


    ''' <summary>
    ''' Single refresh path shared by every notifying setter. The Nothing check lets properties be
    ''' set, for example in a designer, before the panel is attached to a Wizard.
    ''' </summary>
    Public Sub UpdateWizardButtons()
        If Me.ParentControl Is Nothing = True Then
            Exit Sub
        End If

        Me.ParentControl.UpdateWizardButtons()
    End Sub



    ''' <summary>
    ''' No UpdateWizardButtons call here, so swapping the image does not ask the Wizard to refresh.
    ''' </summary>
    Public Property TopImage() As Image
        Get
            Return _topImage
        End Get
        Set(ByVal value As Image)
            _topImage = value
        End Set
    End Property


    Public Property NextButtonText() As String
        Get
            Return _nextButtonText
        End Get
        Set(ByVal value As String)
            _nextButtonText = value
            UpdateWizardButtons()
        End Set
    End Property
    Public Property PreviousButtonText() As String
        Get
            Return _previousButtonText
        End Get
        Set(ByVal value As String)
            _previousButtonText = value
            UpdateWizardButtons()
        End Set
    End Property
    Public Property FinishButtonText() As String
        Get
            Return _finishButtonText
        End Get
        Set(ByVal value As String)
            _finishButtonText = value
            UpdateWizardButtons()
        End Set
    End Property

    Public Property CancelButtonText() As String
        Get
            Return _cancelButtonText
        End Get
        Set(ByVal value As String)
            _cancelButtonText = value
            UpdateWizardButtons()
        End Set
    End Property

    Public Property HasNextButton() As Boolean
        Get
            Return _hasNextButton
        End Get
        Set(ByVal value As Boolean)
            _hasNextButton = value
            UpdateWizardButtons()
        End Set
    End Property

    Public Property HasPreviousButton() As Boolean
        Get
            Return _hasPreviousButton
        End Get
        Set(ByVal value As Boolean)
            _hasPreviousButton = value
            UpdateWizardButtons()
        End Set
    End Property
    ''' <summary>
    ''' The setter notifies like the other button flags. Finish is the only button whose default is
    ''' off.
    ''' </summary>
    Public Property HasFinishButton() As Boolean
        Get
            Return _hasFinishButton
        End Get
        Set(ByVal value As Boolean)
            _hasFinishButton = value
            UpdateWizardButtons()
        End Set
    End Property
    Public Property HasCancelButton() As Boolean
        Get
            Return _hasCancelButton
        End Get
        Set(ByVal value As Boolean)
            _hasCancelButton = value
            UpdateWizardButtons()
        End Set
    End Property


    ''' <summary>
    ''' Setting the type does not notify the parent Wizard.
    ''' </summary>
    Public Property PanelType() As enumWizardPanelType
        Get
            Return _panelType
        End Get
        Set(ByVal value As enumWizardPanelType)
            _panelType = value
        End Set
    End Property

    ''' <summary>
    ''' The host's name for PanelType.
    ''' </summary>
    Public Property Style() As enumWizardPanelType
        Get
            ' Delegating to PanelType instead of keeping a separate field means Style and
            ' PanelType can never disagree.
            Return Me.PanelType
        End Get
        Set(ByVal value As enumWizardPanelType)
            Me.PanelType = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning the parent triggers no refresh by itself.
    ''' </summary>
    Public Property ParentControl() As Wizard
        Get
            Return _parentControl
        End Get
        Set(ByVal value As Wizard)
            _parentControl = value
        End Set
    End Property

    ''' <summary>
    ''' Header changes also go through UpdateWizardButtons, so one refresh on the Wizard covers both
    ''' captions and header text.
    ''' </summary>
    Public Property HeaderText() As String
        Get
            Return _headerText
        End Get
        Set(ByVal value As String)
            _headerText = value
            UpdateWizardButtons()
        End Set
    End Property


    Public Property SubHeaderText() As String
        Get
            Return _subHeaderText
        End Get
        Set(ByVal value As String)
            _subHeaderText = value
            UpdateWizardButtons()
        End Set
    End Property

#Region " Component Initialization "

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Size = New System.Drawing.Size(129, 85)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
