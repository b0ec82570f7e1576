Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Partial Public Class MultiColumnComboBox
   Inherits ComboBox

   ' campi
   ' -----


   Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)

      MyBase.OnLostFocus(e)

      ' The base call comes first, so LostFocus handlers run before the repaint.
      If Me.Focusabile AndAlso Me.DelayOnFocusEvent Then

         'recupera il colore del controllo associato
         _borderColor = Me.BackColor

         'disegna la ListBox in stato di focus (con highlight)
         Dim g As Graphics = Me.CreateGraphics
         ' The drawing goes straight onto the control surface outside OnPaint, so the next
         ' normal repaint replaces it. The Graphics is disposed at once and never kept.
         Me.DrawFlatBorder(g, True)
         g.Dispose()

      End If


      'se la selezione delle righe all'ingresso nel controllo si basa su un campo marcaggio (nome impostato dall'utente)
      'può essere che il finale inserimento perda il focus all'interno del multicombo; per cui è opportuno de/selezionare
      'la riga prima di abbandonare il controllo
      If Not Me.DataSource Is Nothing AndAlso DirectCast(Me.DataSource, DataSet).Tables(0).Rows.Count > 0 Then

         ' The quote in the text is doubled so that the DataTable.Select filter stays a valid
         ' string literal (l'anno becomes l''anno). The match is only used as a guard; the row
         ' index comes from Cerca. DirectCast throws if DataSource is not a DataSet, for
         ' example a DataTable.
         If DirectCast(Me.DataSource, DataSet).Tables(0).Select(Me.ValueMember & " = '" & Replace(Me.BaseText.Text, "'", "''") & "'").Length > 0 Then

            'identifica in interno del data set l'indice della riga selezionata dall'utente
            Dim contenitoreDati As Contenitore

            ' -1 means "not found". Cerca must overwrite it, or the row is left alone.
            contenitoreDati.Indice = -1
            Cerca(DirectCast(Me.DataSource, DataSet).Tables(0), Me.DisplayMember, contenitoreDati)

            If contenitoreDati.Indice <> -1 Then
               ' Only the matched row is cleared, undoing the mark written in OnGotFocus.
               ' MarkRowsColumnName must name a column of Tables(0), or the assignment throws.
               DirectCast(Me.DataSource, DataSet).Tables(0).Rows(contenitoreDati.Indice).Item(Me.MarkRowsColumnName) = ""
            End If

         End If
      End If

   End Sub


   Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)

      'se la selezione delle righe all'ingresso nel controllo si basa su un campo marcaggio (nome impostato dall'utente)
      'occorre impostare a True il flag sulla riga scelta all'interno del multicombo (ad es. per notificare la selezione
      'ad un oggetto datagrid)
      If Not Me.DataSource Is Nothing AndAlso DirectCast(Me.DataSource, DataSet).Tables(0).Rows.Count > 0 Then

         ' Convert.ToString turns a Nothing SelectedValue into an empty string, so with no
         ' selection the filter looks for an empty key instead of failing.
         If DirectCast(Me.DataSource, DataSet).Tables(0).Select(Me.ValueMember & " = '" & Replace(Convert.ToString(Me.SelectedValue), "'", "''") & "'").Length > 0 Then

            'identifica in interno del data set l'indice della riga selezionata dall'utente
            Dim contenitoreDati As Contenitore

            contenitoreDati.Indice = -1
            Cerca(DirectCast(Me.DataSource, DataSet).Tables(0), Me.ValueMember, contenitoreDati)

            If contenitoreDati.Indice <> -1 Then
               ' The mark holds the displayed text. A non-empty mark is what tells other
               ' objects, such as a grid, which row is chosen.
               DirectCast(Me.DataSource, DataSet).Tables(0).Rows(contenitoreDati.Indice).Item(Me.MarkRowsColumnName) = Me.Text
            End If

         End If
      End If


      ' The base call comes after the row is marked, so GotFocus handlers already see the mark.
      MyBase.OnGotFocus(e)

      ' DelayOnFocusEvent picks whether the highlight is drawn here, on gaining focus, or in
      ' OnLostFocus. For a focusable control only one of the two paths runs.
      If Me.Focusabile AndAlso Not Me.DelayOnFocusEvent Then

         'recupera il colore del controllo associato
         _borderColor = Me.BackColor

         'disegna la ListBox in stato di focus (con highlight)
         Dim g As Graphics = Me.CreateGraphics
         Me.DrawFlatBorder(g, False)
         g.Dispose()

      End If

   End Sub

   ''' <summary>
   ''' The result comes back only through the ByRef contenitore. When several controls match, the
   ''' last one visited wins. Trim on both sides means leading and trailing spaces never block a
   ''' match.
   ''' </summary>
   Private Function FindChildControl(ByVal valore As String, ByVal controllo As Control, ByRef contenitore As Contenitore) As Object

      'innesca la ricerca del controllo a partire dal controllo principale passato come parametro

      If Not controllo Is Nothing Then

         Dim riga As Integer
         For riga = 0 To controllo.Controls.Count - 1

            'scorre i controlli figli cercando quello con il testo richiesto
            If IsContainerControl(controllo.Controls.Item(riga)) Then
               'in tali contenitori i controlli sono più a livello di pannello
               FindChildControl(valore, controllo.Controls.Item(riga), contenitore)
            Else
               If Trim(controllo.Controls.Item(riga).Text) = Trim(valore) Then
                  ' Indice is a position inside cnt.Controls, the innermost parent, not inside
                  ' the starting control, so the two values must be read together.
                  contenitore.Indice = riga
                  contenitore.cnt = controllo
               End If
            End If

         Next

      End If

   End Function


   ''' <summary>determina se il controllo passato debba contenere a sua volta controlli</summary>
   ''' <param name="controllo">controllo da testare</param>
   ''' <returns>True se il controllo può contenere a sua volta dei controlli</returns>
   Private Function IsContainerControl(ByVal controllo As Control) As Boolean

      Dim res As Boolean = False

      ' Only these types and their subclasses are searched into. TabPage derives from Panel, so
      ' recursing into a TabControl reaches the page contents. Any other control with children
      ' counts as a leaf.
      If TypeOf controllo Is TabControl Then
         res = True
      ElseIf TypeOf controllo Is GroupBox Then
         res = True
      ElseIf TypeOf controllo Is Panel Then
         res = True
      End If

      Return res

   End Function

   ''' <summary>raccoglie i nomi dei controlli figli, scendendo nei contenitori</summary>
   ''' <param name="controllo">controllo da cui partire</param>
   Private Sub CollectControlNames(ByVal controllo As Control)

      If Not controllo Is Nothing Then

         Dim indice As Integer
         For indice = 0 To controllo.Controls.Count - 1

            If IsContainerControl(controllo.Controls.Item(indice)) Then
               'elemento annidato di tipo contenitore
               CollectControlNames(controllo.Controls.Item(indice))
            Else
               ' The array grows by one slot per leaf, copying it each time. Names are appended
               ' after whatever was collected before, because the counter is not reset here.
               ' Containers themselves are never added, only their leaves.
               ReDim Preserve _controlNames(_controlNameCount)
               _controlNames(_controlNameCount) = controllo.Controls.Item(indice).Name
               _controlNameCount = _controlNameCount + 1
            End If

         Next

      End If

   End Sub

   ' proprietà
   ' ---------

   Public Property BindedControl() As ControlloAssociato
      Set(ByVal Value As ControlloAssociato)
         Me._associatedControl = Value
      End Set
      Get
         ' Reading the property changes the shared form reference as a side effect. FindForm
         ' gives Nothing when the control is not on a form yet.
         MultiColumnComboBox._ownerForm = Me.FindForm

         Return Me._associatedControl
      End Get
   End Property

#Region "IMPLEMENTAZIONI"


   ''' <summary>Classe di conversione per mostrare l'editor dei controlli "Associa risalto1".</summary>
   ''' <remarks>I nomi inseriti dall'utente nella proprietà "Associa risalto1" vengono mostrati in una tendina (in sola lettura)
   ''' sotto forma di elenco da cui selzionare quello scelto.</remarks>
   Partial Public Class ControlList
      Inherits StringConverter

   End Class


   Friend Class MultiColumnComboBoxDesigner
      Inherits ControlDesigner

      ' MEMBRI PRIVATI
      ' ----------------------------------------------------------------------------------------------------------------------------
      Private _verbCollection As DesignerVerbCollection

      ' PROCEDURE
      ' ----------------------------------------------------------------------------------------------------------------------------


      Private Sub SetFlatXPBorder(ByVal sender As Object, ByVal e As EventArgs)

         'rimuove /spegne il flag di stato di ogni comando verbCollection
         Dim mcVerb As DesignerVerb
         ' Every verb is unchecked before the sender is checked, so the two border verbs behave
         ' like radio buttons.
         For Each mcVerb In Me.Verbs
            mcVerb.Checked = False
         Next
         'setta lo stato di check sul comando corrente
         DirectCast(sender, DesignerVerb).Checked = True


         'accende/spegne la proprietà BorderStyle  in base alla scelta
         Dim pd As PropertyDescriptor = System.ComponentModel _
                                .TypeDescriptor _
                                .GetProperties(Me.Control) _
                                .Item(ResourceLookup.StringTable.ReadEntry241())

         ' Setting the value through the PropertyDescriptor, not directly, lets the designer
         ' see the change, so it can be undone and serialized.
         pd.SetValue(Me.Control, TipiBordi.FlatXP)

      End Sub

      Private Sub SetFixed3DBorder(ByVal sender As Object, ByVal e As EventArgs)

         'rimuove /spegne il flag di stato di ogni comando verbCollection
         Dim mcVerb As DesignerVerb
         For Each mcVerb In Me.Verbs
            mcVerb.Checked = False
         Next
         'setta lo stato di check sul comando corrente
         DirectCast(sender, DesignerVerb).Checked = True


         'accende/spegne la proprietà BorderStyle  in base alla scelta
         Dim pd As PropertyDescriptor = System.ComponentModel _
                                      .TypeDescriptor _
                                      .GetProperties(Me.Control) _
                                      .Item(ResourceLookup.StringTable.ReadEntry241())

         pd.SetValue(Me.Control, TipiBordi.Fixed3D)


      End Sub


      ' PROPRIETÀ
      ' ----------------------------------------------------------------------------------------------------------------------------

      'permette la creazione di comandi da inserire nel contestual menu di Visual Studio
      Public Overrides ReadOnly Property Verbs() As DesignerVerbCollection
         Get

            'aggiunge alcuni comandi importanti al contesto
            If Me._verbCollection Is Nothing Then

               ' The collection is built once. The starting check state is read from the
               ' property only at this moment.
               Me._verbCollection = New DesignerVerbCollection

               Me._verbCollection.Add(New DesignerVerb _
                                 (ResourceLookup.StringTable.ReadEntry247(), _
                                  AddressOf SetFlatXPBorder))

               Me._verbCollection.Add(New DesignerVerb _
                                  (ResourceLookup.StringTable.ReadEntry248(), _
                                   AddressOf SetFixed3DBorder))

               'setta il comando iniziale in base allo stato della proprietà
               Dim pd As PropertyDescriptor = System.ComponentModel _
                                            .TypeDescriptor _
                                            .GetProperties(Me.Component) _
                                            .Item(ResourceLookup.StringTable.ReadEntry241())

               Dim bordo As TipiBordi = pd.GetValue(Me.Component)

               If bordo = TipiBordi.FlatXP Then
                  ' Verbs is called again here, but _verbCollection is already set, so it
                  ' returns at once. Index 0 is FlatXP and index 1 is Fixed3D, following the
                  ' order of the Add calls.
                  Me.Verbs(0).Checked = True
               ElseIf bordo = TipiBordi.Fixed3D Then
                  Me.Verbs(1).Checked = True
               End If

            End If

            Return Me._verbCollection

         End Get

      End Property

      ' PROCEDURE PREDEFINITE
      ' ----------------------------------------------------------------------------------------------------------------------------
      Protected Overrides Sub PreFilterProperties(ByVal properties As System.Collections.IDictionary)
         'filtra le proprietà visibili nella finestra delle proprietà
         MyBase.PreFilterProperties(properties)

         Dim readOnlyTrue() As Attribute = New Attribute() {New ReadOnlyAttribute(True)}
         Dim readOnlyFalse() As Attribute = New Attribute() {New ReadOnlyAttribute(False)}

         'raggruppa le proprietà riferite a un campo
         Dim origPD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry237())
         ' Each key must name an existing property. An empty lookup leaves Nothing, and the
         ' CreateProperty calls below would then throw.
         Dim codPD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry238())
         Dim toolPD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry239())
         Dim nomePD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry240())
         Dim bordoPD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry241())

         'accende/spegne le funzionalità del pannello di editing in base alle proprietà dichiarate nel controllo bindato
         Select Case CType(bordoPD.GetValue(Me.Component), TipiBordi)

            ' FlatXP locks the four field properties and Fixed3D unlocks them. Any other border
            ' value leaves the descriptors as they were. Each entry is replaced by a copy of
            ' the original carrying a ReadOnly attribute.
            Case TipiBordi.FlatXP

               properties(ResourceLookup.StringTable.ReadEntry237()) = TypeDescriptor.CreateProperty(origPD.ComponentType, origPD, readOnlyTrue)
               properties(ResourceLookup.StringTable.ReadEntry238()) = TypeDescriptor.CreateProperty(codPD.ComponentType, codPD, readOnlyTrue)
               properties(ResourceLookup.StringTable.ReadEntry239()) = TypeDescriptor.CreateProperty(toolPD.ComponentType, toolPD, readOnlyTrue)
               properties(ResourceLookup.StringTable.ReadEntry240()) = TypeDescriptor.CreateProperty(nomePD.ComponentType, nomePD, readOnlyTrue)


            Case TipiBordi.Fixed3D

               properties(ResourceLookup.StringTable.ReadEntry237()) = TypeDescriptor.CreateProperty(origPD.ComponentType, origPD, readOnlyFalse)
               properties(ResourceLookup.StringTable.ReadEntry238()) = TypeDescriptor.CreateProperty(codPD.ComponentType, codPD, readOnlyFalse)
               properties(ResourceLookup.StringTable.ReadEntry239()) = TypeDescriptor.CreateProperty(toolPD.ComponentType, toolPD, readOnlyFalse)
               properties(ResourceLookup.StringTable.ReadEntry240()) = TypeDescriptor.CreateProperty(nomePD.ComponentType, nomePD, readOnlyFalse)

         End Select

         'raggruppa le proprietà riferite al comportamento
         Dim tipoRisultatoPD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry242())
         Dim vociPD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry243())
         Dim caricamentoPD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry244())

         ' InlineRuntime locks the two behaviour properties and Tastieraruntime unlocks them.
         ' Other values change nothing.
         Select Case CType(caricamentoPD.GetValue(Me.Component), CaricamentoCombo)

            Case CaricamentoCombo.InlineRuntime

               properties(ResourceLookup.StringTable.ReadEntry242()) = TypeDescriptor.CreateProperty(tipoRisultatoPD.ComponentType, tipoRisultatoPD, readOnlyTrue)
               properties(ResourceLookup.StringTable.ReadEntry243()) = TypeDescriptor.CreateProperty(vociPD.ComponentType, vociPD, readOnlyTrue)


            Case CaricamentoCombo.Tastieraruntime

               properties(ResourceLookup.StringTable.ReadEntry242()) = TypeDescriptor.CreateProperty(tipoRisultatoPD.ComponentType, tipoRisultatoPD, readOnlyFalse)
               properties(ResourceLookup.StringTable.ReadEntry243()) = TypeDescriptor.CreateProperty(vociPD.ComponentType, vociPD, readOnlyFalse)

         End Select

         'raggruppa le proprietà riferite al risalto
         Dim highlightPD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry245())
         Dim highlightControlPD As PropertyDescriptor = properties(ResourceLookup.StringTable.ReadEntry246())

         ' The highlight property can be edited only while the flag property is True.
         If CBool(highlightControlPD.GetValue(Me.Component)) Then
            properties(ResourceLookup.StringTable.ReadEntry245()) = TypeDescriptor.CreateProperty(highlightPD.ComponentType, highlightPD, readOnlyFalse)
         Else
            properties(ResourceLookup.StringTable.ReadEntry245()) = TypeDescriptor.CreateProperty(highlightPD.ComponentType, highlightPD, readOnlyTrue)
         End If
      End Sub

      ''' <summary>
      ''' The designer calls this for a newly created control, not for one loaded from an
      ''' existing form, so saved Text and border values are kept.
      ''' </summary>
      Public Overrides Sub OnSetComponentDefaults()

         'ripristina il testo all'avvio
         DirectCast(Me.Component, MultiColumnComboBox).Text = ""

         'imposta il bordo predefinito
         DirectCast(Me.Component, MultiColumnComboBox).BorderStyle = TipiBordi.FlatXP
      End Sub

   End Class

#End Region

End Class
