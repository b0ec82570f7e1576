''' <summary>
''' A typed list of WizardPanel built on CollectionBase's inner List. Add and Insert raise
''' OnItemAdded with the new panel's position after the list changes. Remove and RemoveAt raise
''' OnItemRemoved after removal, with no index, so listeners must rescan. Panels cleared through the
''' inherited Clear raise neither event.
''' </summary>
Public Class WizardPanelCollection
    Inherits CollectionBase

    Event OnItemAdded(ByVal Index As Integer)
    Event OnItemRemoved()

    Default Public ReadOnly Property Item(ByVal index As Integer) As WizardPanel
        Get
            Return DirectCast(List(index), WizardPanel)
        End Get
    End Property

    Public Function Add(ByVal wizardPanel As WizardPanel) As Integer
        Dim intIndex As Integer

        intIndex = List.Add(wizardPanel)
        RaiseEvent OnItemAdded(intIndex)
        Return intIndex
    End Function

    Public Function IndexOf(ByVal wizardPanel As WizardPanel) As Integer
        Return List.IndexOf(wizardPanel)
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal wizardPanel As WizardPanel)
        List.Insert(index, wizardPanel)
        RaiseEvent OnItemAdded(index)
    End Sub

    Public Sub Remove(ByVal wizardPanel As WizardPanel)
        List.Remove(wizardPanel)
        RaiseEvent OnItemRemoved()
    End Sub

    Public Sub RemoveAt(ByVal index As Integer)
        List.RemoveAt(index)
        RaiseEvent OnItemRemoved()
    End Sub

    Public Function Contains(ByVal wizardPanel As WizardPanel) As Boolean
        Return List.Contains(wizardPanel)
    End Function

End Class
