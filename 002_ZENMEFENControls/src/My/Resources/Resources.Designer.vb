Namespace My.Resources
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("c.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property LvwColumnSorterAlreadyAttached() As String
            Get
                Return ResourceManager.GetString("LvwColumnSorterAlreadyAttached", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WizardCancelButtonText() As String
            Get
                Return ResourceManager.GetString("WizardCancelButtonText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WizardFinishButtonText() As String
            Get
                Return ResourceManager.GetString("WizardFinishButtonText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WizardHeaderText() As String
            Get
                Return ResourceManager.GetString("WizardHeaderText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WizardNextButtonText() As String
            Get
                Return ResourceManager.GetString("WizardNextButtonText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WizardPanelCollectionNeedsDockedPanel() As String
            Get
                Return ResourceManager.GetString("WizardPanelCollectionNeedsDockedPanel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WizardPrevButtonText() As String
            Get
                Return ResourceManager.GetString("WizardPrevButtonText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WizardSubHeaderText() As String
            Get
                Return ResourceManager.GetString("WizardSubHeaderText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Error_Caption() As String
            Get
                Return ResourceManager.GetString("Error_Caption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmPackageProtectionLevel_DefaultDescription() As String
            Get
                Return ResourceManager.GetString("frmPackageProtectionLevel_DefaultDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmPackageProtectionLevel_HighWithExcept() As String
            Get
                Return ResourceManager.GetString("frmPackageProtectionLevel_HighWithExcept", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmPackageProtectionLevel_Invalid() As String
            Get
                Return ResourceManager.GetString("frmPackageProtectionLevel_Invalid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmPackageProtectionLevel_Low() As String
            Get
                Return ResourceManager.GetString("frmPackageProtectionLevel_Low", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmPackageProtectionLevel_machineNoLongerPermitted() As String
            Get
                Return ResourceManager.GetString("frmPackageProtectionLevel_machineNoLongerPermitted", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmPackageProtectionLevel_MaximumActive() As String
            Get
                Return ResourceManager.GetString("frmPackageProtectionLevel_MaximumActive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmPackageProtectionLevel_MaximumPassive() As String
            Get
                Return ResourceManager.GetString("frmPackageProtectionLevel_MaximumPassive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmPackageProtectionLevel_MediumWithExcept() As String
            Get
                Return ResourceManager.GetString("frmPackageProtectionLevel_MediumWithExcept", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmPackageProtectionLevel_WorstAntivirus() As String
            Get
                Return ResourceManager.GetString("frmPackageProtectionLevel_WorstAntivirus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_BothPasswordsMustMatch() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_BothPasswordsMustMatch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_PasswordCannotBeNull() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_PasswordCannotBeNull", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_PasswordMustBeRewritten() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_PasswordMustBeRewritten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_ProtectionHighWithThreatListException() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_ProtectionHighWithThreatListException", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_ProtectionLow() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_ProtectionLow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_ProtectionMaximumActive() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_ProtectionMaximumActive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_ProtectionMaximumPassive() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_ProtectionMaximumPassive", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_ProtectionMediumWithThreatlistExcept() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_ProtectionMediumWithThreatlistExcept", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_ProtectionWorstAntivirusScan() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_ProtectionWorstAntivirusScan", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PackageProtectionLevel_WorstAntivirusOnlyWithRemotePccmc() As String
            Get
                Return ResourceManager.GetString("PackageProtectionLevel_WorstAntivirusOnlyWithRemotePccmc", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
