' Runs configurable "advanced relationship" rules on the desktop client. SetRelationships loads
' the rule set from a DataSet, and three entry points look for the first matching rule:
' Asset_PropertyChanged handles watched manifest, to-do and variable properties and is only wired
' up while Enabled is True, CheckKeyPressTrigger handles key presses, and CheckIntraEventTrigger
' handles named events. A matched rule goes to RunAdvRel, which raises the processing flag and
' then lets RunActions seed tokens and execute the rule's actions in order. Most actions read or
' write AssetManifest.Current, run server-side queries, or raise events for the form to carry out.
' MainForm must be set, and focusable controls registered, before rules with focus conditions can
' match.
Imports ElriNor.DataModels
Imports ElriNor.Core
Imports ElriNor.DataModels.Asset

Imports Elvetix.Core
Imports Elvetix.Core.AdvancedRelationships
Imports Elvetix.Core.AdvancedRelationships.Desktop
Imports Elvetix.Core.AdvancedRelationships.Desktop.Conditions
Imports Elvetix.Core.AdvancedRelationships.ActionType
Imports System.Reflection

''' <summary>
''' Because this is a Module, every member is shared by the whole process, so there is one rule set,
''' one processing flag, one focus-control map and one store of user globals for all callers.
''' </summary>
Public Module AdvRelProcessor

  ''' <summary>
  ''' Set only by RunAdvRel around RunActions and cleared in its Finally block. Every entry point
  ''' returns early while it is True, so property changes and keystrokes produced by a rule's own
  ''' actions cannot start another rule.
  ''' </summary>
  Private _isProcessing As Boolean

  Public ReadOnly Property IsProcessing As Boolean
    Get
      Return _isProcessing
    End Get
  End Property


  ''' <summary>
  ''' Replaced as a whole by SetRelationships. While it is still Nothing, the key-press and
  ''' intra-event checks return False.
  ''' </summary>
  Private _advRels As AdvancedRelationships.Desktop.AdvRelDesktopCollection

  ''' <summary>
  ''' Records the last value given to Enabled; the setter does the actual wiring of handlers.
  ''' </summary>
  Private _bEnabled As Boolean

  ''' <summary>
  ''' These events are raised from inside RunActions for actions that need the form itself. Handlers
  ''' run synchronously while IsProcessing is still True, so changes they make do not trigger
  ''' further rules.
  ''' </summary>
  Public Event FocusFieldAction As System.Action(Of FocusDesktopFieldAction)
  Public Event SetFieldAction As System.Action(Of SetDesktopFieldAction)
  Public Event SetGridColumnFilterAction As System.Action(Of SetGridColumnFilterAction)
  ''' <summary>
  ''' Unlike the other events, this one passes the SetValueListAction as sender, with the field name
  ''' and a DataView of choices in the event args.
  ''' </summary>
  Public Event SetValueListAction As EventHandler(Of SetValueListActionEventArgs)
  Public Event PerformManifestAction As System.Action(Of PerformManifestAction)

  'Track if AssetID was processed by our adv rel mechanism so we don't do it again later in the program
  'as the AssetID property changes
  Private _ProcessedAssetID As Boolean
  ''' <summary>
  ''' Asset_PropertyChanged sets this to True for an AssetId change after calling ResetCachedVars.
  ''' It is cleared again when no rule matches (RunAdvRel(Nothing) resets it) or when the next
  ''' watched change arrives, so it only describes the most recent change.
  ''' </summary>
  Public Property ProcessedAssetID As Boolean
    Get
      Return _ProcessedAssetID
    End Get
    Set(value As Boolean)
      _ProcessedAssetID = value
    End Set
  End Property

  'Track if Focus was overridden by our adv rel mechanism so we don't set it again later in the program 
  Private _IsFocusOverridden As Boolean
  ''' <summary>
  ''' RunActions sets this during an AddIntraAssets action when a FocusDesktopFieldAction comes
  ''' later in the same rule. ResetCachedVars clears it.
  ''' </summary>
  Public Property IsFocusOverridden As Boolean
    Get
      Return _IsFocusOverridden
    End Get
    Set(value As Boolean)
      _IsFocusOverridden = value
    End Set
  End Property

  ''' <summary>
  ''' Root form that GetControlWithFocus walks. CheckFieldFocusConditionMet throws
  ''' NotSupportedException when it is Nothing, even for rules that have no focus conditions, so it
  ''' must be set before any key-press or intra-event rule reaches that check.
  ''' </summary>
  Private _MainForm As Form
  Public Property MainForm As Form
    Get
      Return _MainForm
    End Get
    Set(value As Form)
      _MainForm = value
    End Set
  End Property

  Private _executingAdvRel As AdvancedRelationship

  ''' <summary>
  ''' RunActions assigns this before the first action and RunAdvRel clears it in Finally, so event
  ''' handlers can read it only while a rule runs.
  ''' </summary>
  Public Property ExecutingAdvRel As AdvancedRelationship
    Get
      Return _executingAdvRel
    End Get
    Private Set(value As AdvancedRelationship)
      _executingAdvRel = value
    End Set
  End Property

  Private _executingAction As AdvancedRelationships.ActionType.AdvRelAction

  ''' <summary>
  ''' Set just before each action whose condition passes. After an early Return or GetDbValue exit
  ''' it keeps the last action until RunAdvRel's Finally clears it.
  ''' </summary>
  Public Property ExecutingAction As AdvancedRelationships.ActionType.AdvRelAction
    Get
      Return _executingAction
    End Get
    Private Set(value As AdvancedRelationships.ActionType.AdvRelAction)
      _executingAction = value
    End Set
  End Property

  Private _returnValue As String

  ''' <summary>
  ''' Only a Return action writes a value here. RunAdvRel clears it at the start of each run and on
  ''' the no-match path, but not in Finally, so callers can read it after a trigger check returns
  ''' True.
  ''' </summary>
  Public ReadOnly Property ReturnValue As String
    Get
      Return _returnValue
    End Get
  End Property

  ''' <summary>
  ''' The setter calls StartListening or StopListening on every assignment, even when the value does
  ''' not change. StartListening detaches first, so assigning True twice still leaves one
  ''' subscription per source.
  ''' </summary>
  Public Property Enabled() As Boolean
    Get
      Return _bEnabled
    End Get
    Set(value As Boolean)
      _bEnabled = value

      If (value) Then
        Call StartListening()
      Else
        Call StopListening()
      End If

    End Set

  End Property

  Private _Paused As Boolean

  ''' <summary>
  ''' Only CheckKeyPressTrigger and Asset_PropertyChanged consult this flag; CheckIntraEventTrigger
  ''' ignores it. Handlers stay attached while paused, so changes made during a pause are dropped
  ''' rather than queued.
  ''' </summary>
  Public Property Paused As Boolean
    Get
      Return _Paused
    End Get
    Set(value As Boolean)
      _Paused = value
    End Set
  End Property

  ''' <summary>
  ''' A plain flag, not a counter: one ResumeProcessing undoes any number of earlier PauseProcessing
  ''' calls.
  ''' </summary>
  Public Sub PauseProcessing()
    Paused = True
  End Sub
  Public Sub ResumeProcessing()
    Paused = False
  End Sub

  Private Sub StartListening()
    Call StopListening()

    AddHandler AssetManifest.Current.PropertyChanged, AddressOf Asset_PropertyChanged
    AddHandler AssetManifest.Current.ToDos.PropertyChanged, AddressOf Asset_PropertyChanged

    For Each i In Asset.ItemVarProperties
      ' Removing a handler that is not attached does nothing, so the same remove-then-add pattern
      ' keeps each variable at one subscription.
      RemoveHandler i.Value.PropertyChanged, AddressOf Asset_PropertyChanged
      AddHandler i.Value.PropertyChanged, AddressOf Asset_PropertyChanged
    Next

    For Each i In Asset.HistoryVarProperties
      RemoveHandler i.Value.PropertyChanged, AddressOf Asset_PropertyChanged
      AddHandler i.Value.PropertyChanged, AddressOf Asset_PropertyChanged
    Next

  End Sub

  ''' <summary>
  ''' Detaches from the same sources StartListening used. It is also called at the start of
  ''' StartListening.
  ''' </summary>
  Private Sub StopListening()
    RemoveHandler AssetManifest.Current.PropertyChanged, AddressOf Asset_PropertyChanged
    RemoveHandler AssetManifest.Current.ToDos.PropertyChanged, AddressOf Asset_PropertyChanged
    For Each i In Asset.ItemVarProperties
      RemoveHandler i.Value.PropertyChanged, AddressOf Asset_PropertyChanged
    Next

    For Each i In Asset.HistoryVarProperties
      RemoveHandler i.Value.PropertyChanged, AddressOf Asset_PropertyChanged
    Next
  End Sub

  Public Function HasToDoListLookupAction() As Boolean

    If _advRels Is Nothing OrElse _advRels.Count < 0 Then
      Return False
    End If

    For Each adv In _advRels
      If adv.Actions.Contains(Of ToDoLookupQueryAction)() Then
        Return True
      End If
    Next

    Return False

  End Function


  ''' <summary>
  ''' Returns True whenever a rule was found and run, even if one of its actions failed, because
  ''' RunActions reports the error itself and RunAdvRel ignores its result. Returns False while
  ''' processing, while paused, with no rules, with no screen for the current mode, or when nothing
  ''' matches.
  ''' </summary>
  Public Function CheckKeyPressTrigger(args As KeyEventArgs) As Boolean

    If IsProcessing Then
      Return False
    End If

    If Paused Then Return False

    If _advRels Is Nothing OrElse _advRels.Count <= 0 Then
      Return False
    End If

    'First pass locate by trigger
    Dim screen As AdvRelsDesktopScreenContexts? = GetCurrentScreen()
    ' RunAdvRel(Nothing) returns False after clearing ReturnValue and the cached flags, which is
    ' the same result as when no rule matches.
    If Not screen.HasValue Then Return RunAdvRel(Nothing)
    Dim rel As AdvancedRelationshipDesktop = GetKeyPressTriggerFirstRelationshipMatch(args, AdvRelSourceFields.None, screen.Value)

    ' A manifest mode other than Processing, GenBoxing or Dock has no screen and runs no rule.
    Return RunAdvRel(rel)
  End Function

  ''' <summary>
  ''' Works like CheckKeyPressTrigger but matches EventTriggerCondition events against eventType,
  ''' and it runs even while Paused is True.
  ''' </summary>
  Public Function CheckIntraEventTrigger(eventType As EventTriggerType) As Boolean

    If IsProcessing Then
      Return False
    End If

    If _advRels Is Nothing OrElse _advRels.Count <= 0 Then
      Return False
    End If

    'First pass locate by trigger
    Dim screen As AdvRelsDesktopScreenContexts? = GetCurrentScreen()
    If Not screen.HasValue Then Return RunAdvRel(Nothing)
    Dim rel As AdvancedRelationshipDesktop = GetIntraEventTriggerFirstRelationshipMatch(eventType, AdvRelSourceFields.None, screen.Value)

    Return RunAdvRel(rel)
  End Function

  Private Function GetCurrentScreen() As AdvRelsDesktopScreenContexts?

    Select Case AssetManifest.Current.Mode
      Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Processing
        Return AdvRelsDesktopScreenContexts.Processing
      Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.GenBoxing
        Return AdvRelsDesktopScreenContexts.GenBoxing
      Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Dock
        Return AdvRelsDesktopScreenContexts.ToDo
    End Select

    Return Nothing

  End Function

  ''' <summary>
  ''' One handler for every watched source. The runtime type of the sender decides which source
  ''' field the change stands for. An unwatched property name leaves input as Nothing, so nothing
  ''' runs.
  ''' </summary>
  Private Sub Asset_PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

    If IsProcessing Then
      Exit Sub
    End If

    If Paused Then Exit Sub

    Dim input As AdvRelSourceField = Nothing

    ' Runs before the dispatch so the cached flags only ever reflect this change. It happens
    ' before the sender checks, so even ignored changes clear the flags.
    ResetCachedVars()

    If TypeOf sender Is AssetManifest Then

      If AssetManifest.Current.State Then
        Exit Sub
      End If

      Select Case e.PropertyName
        ' Property names are matched as literal strings, so a renamed property on the manifest
        ' would no longer trigger rules.
        Case "AssetId"
          input = New AdvRelSourceField(AdvRelSourceFields.Asset_ID)
          ' Set before any rule lookup. If no rule matches, RunAdvRel(Nothing) clears it again. If
          ' the mode has no screen, RunAdvRel is skipped and it stays True.
          ProcessedAssetID = True
        Case "Status"
          input = New AdvRelSourceField(AdvRelSourceFields.Status)
        Case "DestinationId"
          input = New AdvRelSourceField(AdvRelSourceFields.Destination)
        Case "OwnerId"
          input = New AdvRelSourceField(AdvRelSourceFields.Owner_ID)
        Case "CurrentId"
          input = New AdvRelSourceField(AdvRelSourceFields.Current_ID)
        Case "ParentId"
          input = New AdvRelSourceField(AdvRelSourceFields.Parent_ID)
        Case "MultiplesCount"
          input = New AdvRelSourceField(AdvRelSourceFields.Multiples)
      End Select

    ElseIf TypeOf sender Is ToDos Then
      If AssetManifest.Current.State Then
        Exit Sub
      End If
      'Deal with ToDo Changes
      Select Case e.PropertyName
        Case "LookupValue"
          input = New AdvRelSourceField(AdvRelSourceFields.ClientSideLookupValue)
          If String.IsNullOrEmpty(AssetManifest.Current.ToDos.LookupValue) Then
            Exit Sub
          End If
      End Select
    ElseIf TypeOf sender Is IntraVarShared Then
      If AssetManifest.Current.IsAssetSelectionChanging Then
        Exit Sub
      End If
      'Deal with Item & History Variables
      Select Case e.PropertyName
        Case "CombinedValue"

          ' The variable's VarType picks an ItemVariable or HistoryVariable source carrying the
          ' variable's id. Any other var type leaves input as Nothing.
          Dim var As IntraVarShared = DirectCast(sender, IntraVarShared)
          Dim varId As Integer = var.Id

          Select Case var.VarType
            Case Elvetix.Core.Vars.ElvetixVarType.ItemVar
              input = New AdvRelSourceField(AdvRelSourceFields.ItemVariable, varId)
            Case Elvetix.Core.Vars.ElvetixVarType.HistoryVar
              input = New AdvRelSourceField(AdvRelSourceFields.HistoryVariable, varId)
          End Select
      End Select
    End If


    If input IsNot Nothing Then
      'We found something we are tracking
      'Locate advanced Relationship that should be fired by this Trigger
      Dim screen As AdvRelsDesktopScreenContexts? = GetCurrentScreen()
      ' With no screen for the current mode the change is dropped without calling RunAdvRel, so
      ' ReturnValue and the cached flags are not touched.
      If screen.HasValue Then
        Dim rel As AdvancedRelationshipDesktop = GetFirstRelationshipMatch(input, screen.Value)
        ' When no rule matches, rel is Nothing and RunAdvRel only clears ReturnValue and the
        ' cached flags. The Boolean result is not needed here.
        RunAdvRel(rel)
      End If

    End If

  End Sub

  ''' <summary>
  ''' Wraps one rule run. The processing flag and the executing rule and action are always restored
  ''' in Finally, whether RunActions returns or throws.
  ''' </summary>
  Private Function RunAdvRel(rel As AdvancedRelationship) As Boolean

    If rel IsNot Nothing Then
      Try
        ' Raised before any action runs, so property changes and keystrokes caused by the actions
        ' hit the early return in every entry point instead of re-entering.
        _isProcessing = True
        ' Cleared so a run without a Return action leaves ReturnValue as Nothing rather than a
        ' value from an earlier rule.
        _returnValue = Nothing
        Call RunActions(rel)

        ' True even when RunActions caught an action error and returned False. Only exceptions
        ' thrown outside RunActions' own Try, such as from SetGlobalVars, reach the Catch and are
        ' rethrown.
        Return True
      Catch ex As Exception
        Throw
      Finally
        ' Runs on both the normal and the rethrow path. Without it, one failure would leave
        ' IsProcessing True and block every later trigger.
        _isProcessing = False
        ExecutingAdvRel = Nothing
        ExecutingAction = Nothing
      End Try
    End If

    ' No-match path: ReturnValue and the cached flags are cleared, and the cached flags are not
    ' cleared on the match path.
    _returnValue = Nothing
    ResetCachedVars()
    Return False
  End Function

  Public Sub SetRelationships(ds As DataSet)
    _advRels = AdvancedRelationships.Desktop.AdvRelDesktopHelper.GetAdvancedRelationships(ds)

    'Quickly determine if we need to do expensive pending transaction queries
    AssetManifest.Current.ToDos.HasLookupQuery = HasToDoListLookupAction()
  End Sub


  ''' <summary>
  ''' Filters rules in collection order: KeyPress trigger type, valid on the screen, focus
  ''' condition, client-config conditions, then a KeyPress condition whose KeyCode and Modifiers
  ''' both equal the event's. Field-value conditions are only evaluated after a key matches, and the
  ''' first rule that passes is returned. A condition for Enter with no modifiers matches Enter but
  ''' not Shift+Enter, because Modifiers must be equal.
  ''' </summary>
  Private Function GetKeyPressTriggerFirstRelationshipMatch(args As KeyEventArgs, inputField As AdvRelSourceFields, screen As AdvRelsDesktopScreenContexts) As AdvancedRelationshipDesktop

    For Each adv In _advRels

      If adv.TriggerType <> AdvRelTriggerType.KeyPress Then
        Continue For
      End If

      If Not adv.IsValidOnScreen(screen) Then Continue For

      ' The focus check runs before the config check, so the MainForm exception can be raised for
      ' any KeyPress rule valid on this screen.
      If CheckFieldFocusConditionMet(adv) = False Then Continue For
      If CheckClientConfigValueConditionsMet(adv) = False Then Continue For

      Dim keyPressConds As Elvetix.Core.AdvancedRelationships.Desktop.Conditions.KeyPressCondition() = adv.TriggerConditions.GetTriggerConditions(Of AdvancedRelationships.Desktop.Conditions.KeyPressCondition)()


      If keyPressConds IsNot Nothing Then
        If keyPressConds.Length > 0 Then

          For Each cond In keyPressConds
            ' CheckFieldValueConditionsMet is re-run for each matching key condition of the same
            ' rule, and it gives the same answer each time.
            If cond.KeyCode = args.KeyCode AndAlso cond.ModifierKeys = args.Modifiers AndAlso CheckFieldValueConditionsMet(adv) Then
              Return adv
            End If
          Next

        End If

      End If

    Next

    Return Nothing
  End Function

  ''' <summary>
  ''' Same filter chain as the key-press version, but the rule must be an IntraEvent rule with an
  ''' EventTriggerCondition whose Event equals eventType.
  ''' </summary>
  Private Function GetIntraEventTriggerFirstRelationshipMatch(eventType As EventTriggerType, inputField As AdvRelSourceFields, screen As AdvRelsDesktopScreenContexts) As AdvancedRelationshipDesktop

    For Each adv In _advRels

      If adv.TriggerType <> AdvRelTriggerType.IntraEvent Then
        Continue For
      End If

      If Not adv.IsValidOnScreen(screen) Then Continue For

      If CheckFieldFocusConditionMet(adv) = False Then Continue For
      If CheckClientConfigValueConditionsMet(adv) = False Then Continue For

      Dim IntraEventConds As EventTriggerCondition() = adv.TriggerConditions.GetTriggerConditions(Of EventTriggerCondition)()

      If IntraEventConds IsNot Nothing Then
        If IntraEventConds.Length > 0 Then

          For Each cond In IntraEventConds
            If cond.[Event] = eventType AndAlso CheckFieldValueConditionsMet(adv) Then
              Return adv
            End If
          Next

        End If
      End If
    Next

    Return Nothing
  End Function

  ''' <summary>
  ''' Every ClientConfigValue condition must match the current setting value. One mismatch rejects
  ''' the rule, and a rule with no such conditions passes. The For Each casts each condition to
  ''' ClientConfigValueCondition, so an item of another type would throw InvalidCastException.
  ''' </summary>
  Private Function CheckClientConfigValueConditionsMet(rel As AdvancedRelationshipDesktop) As Boolean
    'Loop through all config-based conditions
    Dim conds As AdvRelTriggerConditionBase() = rel.TriggerConditions.GetTriggerConditions(AdvRelConditionType.ClientConfigValue)
    If conds IsNot Nothing Then
      For Each cond As Elvetix.Core.AdvancedRelationships.Desktop.Conditions.ClientConfigValueCondition In conds

        ' The setting is read each time a rule is checked, so a SetDesktopClientConfig action
        ' takes effect for the next trigger.
        Dim settingValue As String = ZenneRixData.GetClientSetting(cond.SettingKey)

        If Not cond.IsMatch(settingValue) Then
          Return False
        End If
      Next
    End If

    Return True
  End Function

  ''' <summary>
  ''' Gathers both FieldValueChanged and FieldValue conditions, reads the current screen value of
  ''' each field, and hands a field-to-string map to rel.AreFieldConditionsMet for the decision. A
  ''' rule with no such conditions passes. An unsupported field or an unknown variable id rejects
  ''' the rule outright.
  ''' </summary>
  Private Function CheckFieldValueConditionsMet(rel As AdvancedRelationshipDesktop) As Boolean
    Dim hshValues As New Dictionary(Of AdvRelSourceField, String)

    'Pull aside all FieldValueCondition derived conditions with a list and loop through them
    Dim allFieldValCons As New List(Of AdvRelTriggerConditionBase)
    Dim fieldValConds As AdvRelTriggerConditionBase()

    fieldValConds = rel.TriggerConditions.GetTriggerConditions(AdvRelConditionType.FieldValueChanged)
    If fieldValConds IsNot Nothing Then
      allFieldValCons.AddRange(fieldValConds)
    End If

    'Add FieldValue conditions like true/false
    fieldValConds = rel.TriggerConditions.GetTriggerConditions(AdvRelConditionType.FieldValue)
    If fieldValConds IsNot Nothing Then
      allFieldValCons.AddRange(fieldValConds)
    End If

    'loop through any source field conditions
    Dim currentFieldValue As Object = Nothing


    If allFieldValCons.Count <= 0 Then
      Return True
    End If


    ' Each gathered condition is cast to FieldValueChangedCondition, so both condition kinds must
    ' be of that type or derive from it.
    For Each cond As Elvetix.Core.AdvancedRelationships.Desktop.Conditions.FieldValueChangedCondition In allFieldValCons
      Dim Field As AdvRelSourceFields = cond.Field.Field
      Select Case Field
        Case AdvRelSourceFields.Asset_ID
          currentFieldValue = AssetManifest.Current.AssetId
        Case AdvRelSourceFields.Current_ID
          currentFieldValue = AssetManifest.Current.CurrentId
        Case AdvRelSourceFields.Destination
          currentFieldValue = AssetManifest.Current.DestinationId
        Case AdvRelSourceFields.Owner_ID
          currentFieldValue = AssetManifest.Current.OwnerId
        Case AdvRelSourceFields.Parent_ID
          currentFieldValue = AssetManifest.Current.ParentId.Value
        Case AdvRelSourceFields.ClientSideLookupValue
          currentFieldValue = AssetManifest.Current.ToDos.LookupValue
        Case AdvRelSourceFields.Status
          currentFieldValue = AssetManifest.Current.Status
        Case AdvRelSourceFields.Multiples
          currentFieldValue = AssetManifest.Current.MultiplesCount
        Case AdvRelSourceFields.ItemVariable

          ' VarId.Value throws InvalidOperationException when the condition's VarId has no value.
          ' A variable id missing from the shared dictionary makes the whole check False.
          Dim iVarID As Integer = cond.Field.VarId.Value

          If Asset.ItemVarProperties.ContainsKey(iVarID) Then
            currentFieldValue = Asset.ItemVarProperties(iVarID).CombinedValue
          Else
            Return False
          End If

        Case AdvRelSourceFields.HistoryVariable

          Dim iVarID As Integer = cond.Field.VarId.Value

          If Asset.HistoryVarProperties.ContainsKey(iVarID) Then
            currentFieldValue = Asset.HistoryVarProperties(iVarID).CombinedValue
          Else
            Return False
          End If
        Case Else
          Return False
      End Select
      ' Convert.ToString turns Nothing into an empty string, so a Multiples count with no value is
      ' stored as "" and a count of 3 as "3". Two conditions whose fields compare equal would make
      ' Add throw ArgumentException.
      hshValues.Add(cond.Field, Convert.ToString(currentFieldValue))

    Next

    Return rel.AreFieldConditionsMet(hshValues)


  End Function

  ''' <summary>
  ''' Throws when MainForm is unset, before it even looks at the conditions. Without focus
  ''' conditions it returns True. Otherwise the focused control must be registered through
  ''' AddFocusableControl, and the rule matches when any FieldHasFocus condition names the source
  ''' registered for that control.
  ''' </summary>
  Private Function CheckFieldFocusConditionMet(rel As AdvancedRelationshipDesktop) As Boolean

    If MainForm Is Nothing Then
      Throw New NotSupportedException("You must set the MainForm for the AdvRelProcess object.")
    End If

    Dim focusConds As AdvRelTriggerConditionBase() = rel.TriggerConditions.GetTriggerConditions(AdvRelConditionType.FieldHasFocus)

    If focusConds Is Nothing OrElse focusConds.Length <= 0 Then Return True

    Dim ctl As Control = GetControlWithFocus(MainForm)

    Dim source As AdvRelSourceField = Nothing

    ' When no control has focus, or the focused control was never registered, any rule that
    ' requires a focus condition is rejected.
    If ctl Is Nothing OrElse Not _hshFocusControls.ContainsKey(ctl) Then
      Return False
    Else
      source = _hshFocusControls(ctl)
    End If

    For Each cond As FocusedFieldCondition In focusConds
      If cond.Field = source Then
        Return True
      End If
    Next

    Return False

  End Function

  ''' <summary>
  ''' Used for property-change triggers. It takes FormVariable rules valid on the screen whose
  ''' config conditions pass, whose trigger fields include the changed field, and whose field-value
  ''' conditions hold, and returns the first one in collection order. There is no focus check on
  ''' this path, so MainForm is not needed here.
  ''' </summary>
  Private Function GetFirstRelationshipMatch(inputField As AdvRelSourceField, screen As AdvRelsDesktopScreenContexts) As AdvancedRelationshipDesktop

    For Each adv In _advRels

      If adv.TriggerType <> AdvRelTriggerType.FormVariable Then
        Continue For
      End If

      If Not adv.IsValidOnScreen(screen) Then Continue For

      If CheckClientConfigValueConditionsMet(adv) = False Then Continue For

      Dim matchedRels As New Dictionary(Of AdvRelSourceField, String)

      'Loop through each condition of the relationship and set the value from the screen
      If adv.TriggerConditions.HasTriggerField(inputField) Then

        'Quickly process source field to make sure the condition # is true
        If CheckFieldValueConditionsMet(adv) Then
          Return adv
        End If

      End If
    Next

    Return Nothing

  End Function

  Private Function RunActions(rel As AdvancedRelationship) As Boolean

    'Use the rel tokens to track items like record level tokens

    rel.Actions.ClearTokens()

    'Set tokens for the scope of what will be processed
    SetGlobalVars(rel)

    ' Tokens are cleared and the system and user globals are set before this, so every action in
    ' the rule sees the user, profile, machine name, processing type and stored user globals.
    ExecutingAdvRel = rel

    Dim currentAction As AdvancedRelationships.ActionType.AdvRelAction = Nothing

    ' The Try covers only the action loop. Any action exception is reported through
    ' LoggingHandler, the remaining actions are skipped, and False is returned, which RunAdvRel
    ' does not act on.
    Try

      For Each Action As AdvancedRelationships.ActionType.AdvRelAction In rel.Actions

        currentAction = Action

        ' An action without a condition always runs. Otherwise its condition is evaluated with a
        ' context built from the action, and a False result skips the action without touching
        ' ExecutingAction.
        If Action.Condition Is Nothing OrElse
           Action.Condition.Evaluate(New AdvancedRelationships.ActionType.Conditions.ConditionEvaluationContext(Action)) Then

          ExecutingAction = Action


          Select Case Action.ActionType
            Case AdvancedRelationships.AdvRelsActionType.GetClientSideField
              Call DoGetFieldAction(CType(Action, GetDesktopFieldAction))

            Case AdvancedRelationships.AdvRelsActionType.SetClientSideField
              Call DoSetFieldAction(CType(Action, SetDesktopFieldAction))

            Case AdvancedRelationships.AdvRelsActionType.AddIntraAssets

              Dim addItemAction As AddItemToManifestAction = CType(Action, AddItemToManifestAction)
              Dim processAssetInput As New Elvetix.Contracts.Data.Asset.ProcessAssetInput(AssetManifest.Current.AssetId)
              processAssetInput.GenerateUniqueAssetId = False
              ' Each decode flag is a bit test on DecodeOptions. With both option bits set, both
              ' flags are True. With only DecodeExtCarrier set, ProcessExtCarrier is True and the
              ' other flag is False.
              processAssetInput.ProcessExtCarrier = (CInt(addItemAction.DecodeOptions) And CInt(AddItemToManifestAction.DecodeOptionTypes.DecodeExtCarrier)) = CInt(AddItemToManifestAction.DecodeOptionTypes.DecodeExtCarrier)
              processAssetInput.DecodePurolator = (CInt(addItemAction.DecodeOptions) And CInt(AddItemToManifestAction.DecodeOptionTypes.DecodePurolator)) = CInt(AddItemToManifestAction.DecodeOptionTypes.DecodePurolator)

              ' A pending multiples count on the manifest is carried over into the new asset's
              ' input.
              If AssetManifest.Current.MultiplesCount.HasValue Then
                processAssetInput.IsMultiples = True
                processAssetInput.MultiplesCount = AssetManifest.Current.MultiplesCount.Value
              End If

              ' Set before AddAsset, so code reacting to the add can see that a later action in
              ' this rule will move focus.
              IsFocusOverridden = ExecutingAdvRel.Actions.IsActionAfter(Of FocusDesktopFieldAction)(Action)

              AssetManifest.Current.AddAsset(processAssetInput, True)
              ' Clearing AssetId happens while IsProcessing is True, so this change does not
              ' trigger an AssetId rule.
              AssetManifest.Current.AssetId = String.Empty

            Case AdvancedRelationships.AdvRelsActionType.SubmitAssets
              AssetManifest.Current.Submit()

            Case AdvancedRelationships.AdvRelsActionType.SubmitBackgroundAsset
              ' A False result becomes an exception, so the Catch below reports it and aborts the
              ' rest of the rule.
              If Not DoSubmitBackgroundAsset(CType(Action, SubmitBackgroundAssetAction)) Then
                Throw New InvalidOperationException("The background asset could not be added or submitted.")
              End If

            Case AdvancedRelationships.AdvRelsActionType.GenerateRandomString

              Dim randStringAction As GenerateRandomStringAction = CType(Action, GenerateRandomStringAction)
              randStringAction.GenerateRandomString()

            Case AdvancedRelationships.AdvRelsActionType.GetDbValue

              ' A True result means the query returned no rows and the action asked to cancel. The
              ' rule ends here as a success and the later actions never run.
              If DoGetDbValueAction(CType(Action, GetDbValueAction)) Then
                'Quit further processing this rel
                Return True
              End If

            Case AdvancedRelationships.AdvRelsActionType.MessageBoxAction

              Dim msgAction As MessageBoxAction = CType(Action, MessageBoxAction)
              msgAction.ShowMessageBox()

            Case AdvancedRelationships.AdvRelsActionType.ParseRegularExpressionAction
              Dim regexAction As Elvetix.Core.AdvancedRelationships.ActionType.RegexParseAction = CType(Action, Elvetix.Core.AdvancedRelationships.ActionType.RegexParseAction)
              regexAction.ProcessAction()

            Case AdvancedRelationships.AdvRelsActionType.FocusClientSideField
              Dim focusAction As FocusDesktopFieldAction = CType(Action, FocusDesktopFieldAction)
              RaiseEvent FocusFieldAction(focusAction)

            Case AdvancedRelationships.AdvRelsActionType.SetDesktopClientConfig

              Dim setClientSettingAction As SetDesktopClientConfigAction = CType(Action, SetDesktopClientConfigAction)

              Call DoSetDesktopClientConfigSetting(setClientSettingAction)


            Case AdvancedRelationships.AdvRelsActionType.SendKeysAction
              Dim sendKeysAction As SendKeysAction = CType(Action, SendKeysAction)
              ' SendWait delivers the keys to the focused window and DoEvents lets them be
              ' processed before the next action. Key-press triggers raised by these keys return
              ' early because IsProcessing is True.
              System.Windows.Forms.SendKeys.SendWait(sendKeysAction.KeySequence)
              System.Windows.Forms.Application.DoEvents()

            Case AdvancedRelationships.AdvRelsActionType.ToDoLookupQueryAction

              Dim pendingTransactionAction As ToDoLookupQueryAction = CType(Action, ToDoLookupQueryAction)

              Dim ds As DataSet = ZenneRixData.ProcessServerSideAdvRelAction(pendingTransactionAction.ID.Value, Action.GetTokensInScope())

              AssetManifest.Current.ToDos.ToDosProcessed = True
              AssetManifest.Current.ToDos.ToDoItems = ds
              AssetManifest.Current.ToDos.LookupValue = String.Empty

            Case AdvancedRelationships.AdvRelsActionType.SetGridColumnFilterAction
              RaiseEvent SetGridColumnFilterAction(CType(Action, SetGridColumnFilterAction))

            Case AdvancedRelationships.AdvRelsActionType.ApplyAssetPhoto
              Call DoApplyAssetPhotoAction(CType(Action, ApplyAssetPhotoAction))

            Case AdvancedRelationships.AdvRelsActionType.SetGlobal_Variable
              Dim setGlobalAction As SetGlobalVariableAction = CType(Action, SetGlobalVariableAction)
              Dim var As String = Nothing

              ' When translation fails, both the stored value and the token are left unchanged.
              ' Names are matched case-insensitively, so setting "Bin" and then "BIN" overwrites
              ' one entry. The stored value is re-seeded into every later rule by SetGlobalVars.
              If setGlobalAction.TryTranslateValue(var) Then
                If _hshUserGlobalVars.ContainsKey(setGlobalAction.VarName) Then
                  _hshUserGlobalVars(setGlobalAction.VarName) = var
                Else
                  _hshUserGlobalVars.Add(setGlobalAction.VarName, var)
                End If
                rel.SetUserGlobalTokenValue(setGlobalAction.VarName, var)
              End If

            Case AdvancedRelationships.AdvRelsActionType.Fenvivik_LoadPurchaseOrder
              Call DoLoadPurchaseOrderAction(CType(Action, Fenvivik_LoadPurchaseOrderAction))

            Case AdvancedRelationships.AdvRelsActionType.PlaySoundAction
              CType(Action, PlayWindowsSystemSound).PlaySound()

            Case AdvancedRelationships.AdvRelsActionType.Return

              Dim returnAction As ReturnAction = CType(Action, ReturnAction)
              Dim var As String = Nothing

              ' Ends the rule even when translation fails. In that case ReturnValue stays Nothing,
              ' because RunAdvRel cleared it before the run.
              If returnAction.TryTranslateValue(var) Then
                _returnValue = var
              End If
              Return True

            Case AdvancedRelationships.AdvRelsActionType.CalculateVariable,
               AdvancedRelationships.AdvRelsActionType.CheckDigitMod10Add04t09,
               AdvancedRelationships.AdvRelsActionType.CheckDigitMod10Add0t9,
               AdvancedRelationships.AdvRelsActionType.CheckDigitMod10Add1t9,
               AdvancedRelationships.AdvRelsActionType.CheckDigitMod10Add123,
               AdvancedRelationships.AdvRelsActionType.CheckDigitMod10Add4321,
               AdvancedRelationships.AdvRelsActionType.CheckDigitMod10Mult01,
               AdvancedRelationships.AdvRelsActionType.CheckDigitModGsi,
               AdvancedRelationships.AdvRelsActionType.CheckDigitModMats,
               AdvancedRelationships.AdvRelsActionType.Error,
               AdvancedRelationships.AdvRelsActionType.LoadDestinationFromDb,
               AdvancedRelationships.AdvRelsActionType.LoadUserFromDb,
               AdvancedRelationships.AdvRelsActionType.LoadWorkstationFromDb,
               AdvancedRelationships.AdvRelsActionType.ScheduledTaskLogging,
               AdvancedRelationships.AdvRelsActionType.TranslateVariables,
               AdvancedRelationships.AdvRelsActionType.RepackAsset,
               AdvancedRelationships.AdvRelsActionType.ClassifyAsset,
               AdvancedRelationships.AdvRelsActionType.SetCustomCarrierBc,
               AdvancedRelationships.AdvRelsActionType.EmailDispatchNotification,
               AdvancedRelationships.AdvRelsActionType.UpsertIssueAction,
               AdvancedRelationships.AdvRelsActionType.IssueNotificationAction,
               AdvancedRelationships.AdvRelsActionType.MdsNotificationPrinterAction,
               AdvancedRelationships.AdvRelsActionType.MdsConfigValueLookupAction,
               AdvancedRelationships.AdvRelsActionType.MdsCrossDockSplitAction,
               AdvancedRelationships.AdvRelsActionType.MdsUnDoAction,
               AdvancedRelationships.AdvRelsActionType.MdsAddItemVarAction,
               AdvancedRelationships.AdvRelsActionType.MdsApplyOptionForWorkstation,
               AdvancedRelationships.AdvRelsActionType.MdsAssetCustomerManifestProcessing,
               AdvancedRelationships.AdvRelsActionType.MdsAssetScheduleAction,
               AdvancedRelationships.AdvRelsActionType.MdsFuzzyRecipientNameLookupFromClientSideVariables,
               AdvancedRelationships.AdvRelsActionType.MdsCustomerNameMatchFromShipToNameLookupAction,
               AdvancedRelationships.AdvRelsActionType.CustomCrossDockStealthLookup,
               AdvancedRelationships.AdvRelsActionType.CustomCrossDockMatchIDs,
               AdvancedRelationships.AdvRelsActionType.CustomCrossDockFuzzyLookup
              ' All of the listed types go through the same server call, and the first returned
              ' table is applied back onto the action's state.
              Call DoServerSideAction(Action)

            Case AdvancedRelationships.AdvRelsActionType.MDS_ActiveAssetCustomerManifestProcessing
              ' The same as the generic server path, but the query goes through the web API call
              ' instead.
              Call PerformValriNexServerSideAction(Action)

            Case AdvancedRelationships.AdvRelsActionType.MdsFuzzyRecipientNameLookupAction
              Dim mdsFuzzNameAction As Elvetix.Core.AdvancedRelationships.ActionType.FuzzyRecipientNameLookupAction = DirectCast(Action, Elvetix.Core.AdvancedRelationships.ActionType.FuzzyRecipientNameLookupAction)
              Dim activeAsset As Asset = AssetManifest.Current.ActiveAsset

              ' Asset id and date tokens are set only when an asset is active. Without one, the
              ' server call still runs with the other tokens in scope.
              If activeAsset IsNot Nothing Then
                mdsFuzzNameAction.SetAssetTokens(activeAsset.AssetId, activeAsset.Date)
              End If

              Call DoServerSideAction(Action)

            Case AdvancedRelationships.AdvRelsActionType.SetValueListAction
              Call DoSetValueListAction(CType(Action, SetValueListAction))

            Case AdvancedRelationships.AdvRelsActionType.PerformManifestAction
              Call DoPerformManifestAction(CType(Action, PerformManifestAction))

            ' Action types not listed are skipped silently, and the loop goes on to the next
            ' action.
            Case Else
              'Other actions (not handled on desktop client... yet!)

          End Select


        End If

      Next


    Catch ex As StackOverflowException
      Throw
    Catch ex As Exception

      ' With a failing submit action the text reads "An error occurred while processing the
      ' Advanced Relationship Action: SubmitBackgroundAsset.  The Advanced Relationship has been
      ' aborted."
      Dim msg As String = "An error occurred while processing the Advanced Relationship Action"

      If currentAction IsNot Nothing Then
        msg &= ": " & currentAction.ActionType.ToString
      End If

      msg &= ".  "

      msg &= "The Advanced Relationship has been aborted."

      Call LoggingHandler.DisplayAndHandleError(ex, msg)

      Return False

    End Try

    Return True

  End Function

  Private Sub DoSetDesktopClientConfigSetting(setClientSettingAction As SetDesktopClientConfigAction)

    ' Tokens are taken from this action's scope, so values set earlier in the same rule can appear
    ' in the setting value.
    Dim tokens As Dictionary(Of String, String) = setClientSettingAction.GetTokensInScope()

    Dim settingValue As String = setClientSettingAction.ReplaceTokens(setClientSettingAction.SettingValue, True, tokens)

    ' The new value is visible to CheckClientConfigValueConditionsMet on the next trigger, because
    ' that check reads the setting every time.
    ZenneRixData.GetClientSettings().SetValue(setClientSettingAction.SettingKey, settingValue)

  End Sub

  ''' <summary>
  ''' Does nothing unless the manifest holds a current photo. An ApplyTo value without a mapping
  ''' passes NotSet to AddPhoto.
  ''' </summary>
  Private Sub DoApplyAssetPhotoAction(action As ApplyAssetPhotoAction)

    If AssetManifest.Current.CurrentPhoto IsNot Nothing Then

      Dim valAssignOpts As DataModels.ValueAssignmentOptions = DataModels.ValueAssignmentOptions.NotSet

      Select Case action.ApplyTo
        Case AdvancedRelationships.ActionType.ValueAssignmentOptions.Asset
          valAssignOpts = DataModels.ValueAssignmentOptions.Asset
        Case AdvancedRelationships.ActionType.ValueAssignmentOptions.AssetsOfSourceAsset
          valAssignOpts = DataModels.ValueAssignmentOptions.SiblingAssets
      End Select

      AssetManifest.Current.AddPhoto(AssetManifest.Current.CurrentPhoto, valAssignOpts)
    End If

  End Sub

  ''' <summary>
  ''' The action produces the PO number. A lookup that finds nothing sets PurchaseOrder to Nothing,
  ''' so an earlier order never lingers after a failed lookup.
  ''' </summary>
  Private Sub DoLoadPurchaseOrderAction(action As Fenvivik_LoadPurchaseOrderAction)

    Dim poNumber As String = action.ProcessAction()

    Dim po As Elvetix.Contracts.Data.PurchaseOrders.PurchaseOrderRecord = Elvetix.Desktop.WebClient.Legacy.Proxies.ElvetixDesktopServiceProxy.Instance.Service.GetPurchaseOrder(poNumber)

    If po IsNot Nothing Then
      AssetManifest.Current.PurchaseOrder = New PurchaseOrder(po)
    Else
      AssetManifest.Current.PurchaseOrder = Nothing
    End If

  End Sub



  ''' <summary>
  ''' Reads one screen or manifest field into var and stores it on the action as a string. Cases
  ''' that leave var as Nothing store "", for example ActiveAssetStatus with no active asset. Cases
  ''' that Exit Sub leave the action's field value untouched.
  ''' </summary>
  Private Sub DoGetFieldAction(action As GetDesktopFieldAction)

    Dim var As Object = Nothing

    Select Case action.Field.Field
      Case AdvRelsDesktopGetField_ID.AssetId
        var = AssetManifest.Current.AssetId
      Case AdvRelsDesktopGetField_ID.CustomCarrier
        var = AssetManifest.Current.CustomCarrier
      Case AdvRelsDesktopGetField_ID.IsCustomCarrierLocked
        var = AssetManifest.Current.IsCustomCarrierLocked
      Case AdvRelsDesktopGetField_ID.Destination
        var = AssetManifest.Current.DestinationId
      Case AdvRelsDesktopGetField_ID.DestinationName
        ' The recipient name is only looked up for a non-empty destination; otherwise the stored
        ' value is "".
        Dim id As String = AssetManifest.Current.DestinationId
        If Not String.IsNullOrEmpty(id) Then
          var = ZenneRixData.GetRecipientName(id)
        End If
      Case AdvRelsDesktopGetField_ID.CurrentId
        var = AssetManifest.Current.CurrentId
      Case AdvRelsDesktopGetField_ID.ParentId
        var = AssetManifest.Current.ParentId.Value
      Case AdvRelsDesktopGetField_ID.Status
        var = AssetManifest.Current.Status
      Case AdvRelsDesktopGetField_ID.PendingTransactionLookupValue
        var = AssetManifest.Current.ToDos.LookupValue
      Case AdvRelsDesktopGetField_ID.ActiveAssetStatus
        If AssetManifest.Current.ActiveAsset IsNot Nothing Then
          var = AssetManifest.Current.ActiveAsset.Status
        End If
      Case AdvRelsDesktopGetField_ID.ActiveAssetExternalCarrier
        If AssetManifest.Current.ActiveAsset IsNot Nothing Then
          var = AssetManifest.Current.ActiveAsset.ExternalCarrier
        End If
      Case AdvRelsDesktopGetField_ID.ActiveAssetID
        If AssetManifest.Current.ActiveAsset IsNot Nothing Then
          var = AssetManifest.Current.ActiveAsset.AssetId
        End If
      Case AdvRelsDesktopGetField_ID.ActiveAssetOriginalAssetID
        If AssetManifest.Current.ActiveAsset IsNot Nothing Then
          var = AssetManifest.Current.ActiveAsset.OriginalAssetID
        End If
      Case AdvRelsDesktopGetField_ID.AssetCount
        var = AssetManifest.Current.Count
      Case AdvRelsDesktopGetField_ID.PurchaseOrderComments
        If AssetManifest.Current.PurchaseOrder IsNot Nothing Then
          var = AssetManifest.Current.PurchaseOrder.Comment
        End If
      Case AdvRelsDesktopGetField_ID.Multiples
        var = AssetManifest.Current.MultiplesCount
      Case AdvRelsDesktopGetField_ID.ItemVariable

        Dim iVarID As Integer = action.Field.VarId.Value

        ' An unknown item variable id stores "", unlike ItemVariableIsLocked below, which leaves
        ' the value unset.
        If Asset.ItemVarProperties.ContainsKey(iVarID) Then
          var = Asset.ItemVarProperties(iVarID).CombinedValue
        Else
          var = Nothing
        End If


      Case AdvRelsDesktopGetField_ID.HistoryVariable
        Dim iVarID As Integer = action.Field.VarId.Value
        ' History variables are read from the manifest's own HistoryVars, not from the shared
        ' HistoryVarProperties dictionary.
        var = AssetManifest.Current.HistoryVars.GetValue(iVarID)
      Case AdvRelsDesktopGetField_ID.ScaleGrossWeight, AdvRelsDesktopGetField_ID.ScaleGrossWeightWithUnits

        Dim ws As Elvetix.Core.Scales.ISerialWeightScale = Nothing

        ' A scale object is created for each read and disposed in Finally. When none is
        ' configured, an error box is shown and no value is set, but the rule continues with its
        ' next action.
        ws = Elvetix.Core.Scales.WeightScaleFacade.GetWeightScale(ZenneRixData.GetClientSettings.Misc.WeightScaleType)

        If ws Is Nothing Then
          MessageBox.Show("You do not have a Scale attached or configured.  Please configure it before using this feature.", "Configure Scale", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Exit Sub
        End If

        Try
          If action.Field = AdvRelsDesktopGetField_ID.ScaleGrossWeight Then
            var = Convert.ToString(ws.GetWeight)
          ElseIf action.Field = AdvRelsDesktopGetField_ID.ScaleGrossWeightWithUnits Then
            var = ws.GetWeightWithUnits
          End If
        Finally
          ws.Dispose()
        End Try

      Case AdvRelsDesktopGetField_ID.ItemVariableIsLocked
        Dim iVarID As Integer = action.Field.VarId.Value

        If Asset.ItemVarProperties.ContainsKey(iVarID) Then
          ' The Boolean is stored as "True" or "False" by Convert.ToString.
          var = Asset.ItemVarProperties(iVarID).IsLocked
        Else
          Exit Sub
        End If

      Case AdvRelsDesktopGetField_ID.StaticText
        'Nothing for now
        Exit Sub

      Case AdvRelsDesktopGetField_ID.ReturnValue, AdvRelsDesktopGetField_ID.CurrentDateTime, AdvRelsDesktopGetField_ID.IntraUserId, AdvRelsDesktopGetField_ID.IntraUserName, AdvRelsDesktopGetField_ID.IntraSettingValue, AdvRelsDesktopGetField_ID.SystemGlobalValue, AdvRelsDesktopGetField_ID.UserGlobalValue, AdvRelsDesktopGetField_ID.IntraErrorId, AdvRelsDesktopGetField_ID.IntraErrorDescription
        'DesktopClient does not handle these actions
        Exit Sub
      Case Else
        'New action last known to me was AdvRelsDesktopGetField_ID.Multiples
        Exit Sub
    End Select

    ' Runs only for cases that did not exit early.
    action.SetFieldValue(Convert.ToString(var))

  End Sub

  ''' <summary>
  ''' Writes the translated value into one field. A failed translation skips the action. Field ids
  ''' with no case here are passed to the form through the SetFieldAction event.
  ''' </summary>
  Private Sub DoSetFieldAction(action As SetDesktopFieldAction)

    Dim value As String = Nothing

    If Not action.TryTranslateValue(value) Then
      Exit Sub
    End If

    Select Case action.Field.Field
      Case AdvRelsDesktopSetField_ID.AssetId
        AssetManifest.Current.AssetId = value
      Case AdvRelsDesktopSetField_ID.CustomCarrier
        AssetManifest.Current.SetCustomCarrier(value, "")
      Case AdvRelsDesktopSetField_ID.Destination
        AssetManifest.Current.DestinationId = value
      Case AdvRelsDesktopSetField_ID.OwnerId
        AssetManifest.Current.OwnerId = value
      Case AdvRelsDesktopSetField_ID.ParentId
        ' The value is written through ParentId's own Value property rather than by replacing
        ' ParentId.
        AssetManifest.Current.ParentId.Value = value
      Case AdvRelsDesktopSetField_ID.Status
        AssetManifest.Current.Status = value
      Case AdvRelsDesktopSetField_ID.CurrentId
        AssetManifest.Current.CurrentId = value
      Case AdvRelsDesktopSetField_ID.ToDosLookupValue

        AssetManifest.Current.ToDos.LookupValue = value
      Case AdvRelsDesktopSetField_ID.Multiples
        Dim intVal As Integer

        ' Only integer text changes the count: "3" sets 3, while "three" leaves the current count
        ' as it is.
        If Int32.TryParse(value, intVal) Then
          AssetManifest.Current.MultiplesCount = intVal
        End If

      Case AdvRelsDesktopSetField_ID.ItemVariable
        Dim iVarID As Integer = action.Field.VarId.Value
        ' An unknown item variable id is ignored, whereas history variables below are always
        ' written to the manifest's HistoryVars.
        If Asset.ItemVarProperties.ContainsKey(iVarID) Then
          Asset.ItemVarProperties(iVarID).CombinedValue = value
        End If

      Case AdvRelsDesktopSetField_ID.HistoryVariable
        Dim iVarID As Integer = action.Field.VarId.Value

        AssetManifest.Current.HistoryVars.SetValue(iVarID, value)
      Case AdvRelsDesktopSetField_ID.Photo

        ' An empty value clears the current photo; any other value must be Base64 image data.
        If String.IsNullOrEmpty(value) Then
          AssetManifest.Current.CurrentPhoto = Nothing
        Else
          ' Invalid Base64 or image data throws, and RunActions reports that and aborts the rule.
          ' The stream stays open because a Bitmap created from a stream needs it for the Bitmap's
          ' lifetime.
          Dim bytes As Byte() = Convert.FromBase64String(value)

          Dim MemStream As New IO.MemoryStream(bytes)
          Dim img As New Bitmap(MemStream)
          Dim assetPhoto As New AssetPhoto(img)
          assetPhoto.OriginalData = bytes

          AssetManifest.Current.CurrentPhoto = assetPhoto
        End If

      Case AdvRelsDesktopSetField_ID.ItemVariableIsLocked
        Dim iVarID As Integer = action.Field.VarId.Value
        If Asset.ItemVarProperties.ContainsKey(iVarID) Then
          ' Convert.ToBoolean accepts "True" or "False" in any case. Other text throws
          ' FormatException and aborts the rule.
          Asset.ItemVarProperties(iVarID).IsLocked = Convert.ToBoolean(value)
        End If
      Case Else
        'New option
        RaiseEvent SetFieldAction(action)

    End Select

  End Sub

  Private Sub DoPerformManifestAction(manifestAction As PerformManifestAction)

    With AssetManifest.Current

      Select Case manifestAction.Action
        Case AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction.AssetManifestView
          RaiseEvent PerformManifestAction(manifestAction)
        Case AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction.ClearAllSelectedByUser
          .ClearSelected()
        Case AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction.SelectAll
          .SelectAllAssets()
        Case AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction.SetSelectedFirstAssetInManifest
          ' Guarded by the count. With 5 assets, the first case picks Item(0) and the last case
          ' picks Item(4); either way the asset is marked selected and made active.
          If AssetManifest.Current.Count > 0 Then
            Dim firstAsset As Asset = AssetManifest.Current.Item(0)
            firstAsset.Selected = True
            .SetActiveAsset(firstAsset, True)
          End If
        Case AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction.SetSelectedLastAssetInManifest
          If AssetManifest.Current.Count > 0 Then
            Dim lastAsset As Asset = AssetManifest.Current.Item(AssetManifest.Current.Count - 1)
            lastAsset.Selected = True
            .SetActiveAsset(lastAsset, True)
          End If
        Case AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction.DeleteSelectedAssets
          .DeleteSelectedAssets()
        Case AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction.ToDosListView
        Case AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction.DashboardView
        Case AdvancedRelationships.ActionType.PerformManifestAction.ManifestAction.DockView
      End Select

    End With

  End Sub

  ''' <summary>
  ''' Passes the first result table to the action when one exists. It returns True only when there
  ''' are no tables or no rows and the action's CancelRelationIfNoResults is set, and RunActions
  ''' then ends the rule early.
  ''' </summary>
  Private Function DoGetDbValueAction(dbValueAction As GetDbValueAction) As Boolean

    Dim ds As DataSet

    ds = ZenneRixData.ProcessServerSideAdvRelAction(dbValueAction.ID.Value, dbValueAction.GetTokensInScope())

    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
      dbValueAction.SetQueryResults(ds.Tables(0))
    End If

    If (ds Is Nothing OrElse ds.Tables.Count <= 0 OrElse ds.Tables(0).Rows.Count <= 0) Then
      Return dbValueAction.CancelRelationIfNoResults
    Else
      Return False
    End If


  End Function


  Private Sub DoServerSideAction(action As AdvRelAction)
    Dim ds As DataSet

    ' The action's ID must have a value, and the server is expected to return at least one table,
    ' because the first table is passed on unchecked.
    ds = ZenneRixData.ProcessServerSideAdvRelAction(action.ID.Value, action.GetTokensInScope())

    'If it returned error code from server side (legacy) it is probably best to just log the error (error handler may log it) and Throw the error

    'Call the iterator Set State function
    AdvancedRelationships.AdvRelHelper.SetStateFromServer(action, ds.Tables(0))

  End Sub

  ''' <summary>
  ''' Same flow as DoServerSideAction, using the web API variant of the server call.
  ''' </summary>
  Private Sub PerformValriNexServerSideAction(action As AdvRelAction)
    Dim ds As DataSet

    ds = ZenneRixData.ProcessServerSideAdvRelActionViaWebApi(action.ID.Value, action.GetTokensInScope())


    'Call the iterator Set State function
    AdvancedRelationships.AdvRelHelper.SetStateFromServer(action, ds.Tables(0))
  End Sub

  ''' <summary>
  ''' Holds user global names case-insensitively for the life of the process. Nothing in this module
  ''' clears it, so a value set by one rule is seeded into every later rule.
  ''' </summary>
  Private _hshUserGlobalVars As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

  ''' <summary>
  ''' Reloads the user name, profile id, host name and the item and history variable id-to-name maps
  ''' on every run. It then replaces the rule's user-global tokens with the stored ones and sets the
  ''' system tokens.
  ''' </summary>
  Private Sub SetGlobalVars(rel As AdvancedRelationship)

    Dim userName As String = Elvetix.Contracts.Security.ZenneRixUserPrincipal.Current.Identity.Name
    Dim profileId As Integer = Elvetix.Wcf.Client.ZenneRixWcfClient.ProfileID
    Dim machineName As String = System.Net.Dns.GetHostName()

    Dim hshItemVars As New Dictionary(Of Integer, String)
    Dim itemVars As Elvetix.Core.Vars.ElvetixVarDescriptionCollection = ZenneRixData.GetItemVars()
    For Each var In itemVars
      ' Duplicate variable ids in the returned collection would make Add throw ArgumentException.
      hshItemVars.Add(var.Id, var.Name)
    Next

    Dim hshHistVars As New Dictionary(Of Integer, String)
    Dim histVars As Elvetix.Core.Vars.ElvetixVarDescriptionCollection = ZenneRixData.GetHistoryVars()
    For Each var In histVars
      hshHistVars.Add(var.Id, var.Name)
    Next

    rel.ClearUserGlobalTokens()

    'Set Cached Vars
    For Each kvp As KeyValuePair(Of String, String) In _hshUserGlobalVars
      rel.SetUserGlobalTokenValue(kvp.Key, kvp.Value)
    Next

    Dim processingType As String = ""

    ' Modes other than the three listed leave the processing type as "".
    Select Case AssetManifest.Current.Mode
      Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Processing
        processingType = "RecUpd"
      Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.GenBoxing
        processingType = "Sort"
      Case Elvetix.Contracts.Data.Asset.DesktopClientProcessType.Dock
        processingType = "ToDo"
    End Select

    rel.SetSystemGlobalTokenValues(profileId, userName, machineName, processingType, hshItemVars, hshHistVars)


  End Sub

  ''' <summary>
  ''' Maps each registered control to the source field it edits. AddFocusableControl fills it and
  ''' CheckFieldFocusConditionMet reads it.
  ''' </summary>
  Private _hshFocusControls As New Dictionary(Of Control, AdvRelSourceField)

  ''' <summary>
  ''' Public helper for focus handlers that places the caret or selection according to
  ''' selectionType. The runtime type of the control decides which property set is used, and
  ''' controls of any other type are left alone.
  ''' </summary>
  Public Sub SelectText(control As Object, selectionType As FocusDesktopFieldAction.SelectionType)

    If TypeOf control Is Infragistics.Win.UltraWinEditors.TextEditorControlBase Then

      Dim textEditor As Infragistics.Win.UltraWinEditors.TextEditorControlBase = DirectCast(control, Infragistics.Win.UltraWinEditors.TextEditorControlBase)

      ' Editors that do not support selectable text are left untouched.
      If textEditor.Editor Is Nothing OrElse Not textEditor.Editor.SupportsSelectableText Then
        Exit Sub
      End If

      Select Case selectionType

        Case FocusDesktopFieldAction.SelectionType.SelectAll
          textEditor.SelectAll()
        Case FocusDesktopFieldAction.SelectionType.Home
          textEditor.SelectionStart = 0
          textEditor.SelectionLength = 0
        Case FocusDesktopFieldAction.SelectionType.End
          ' For text "ABC" this puts SelectionStart at 3 with length 0, so the caret sits after
          ' the last character.
          If textEditor.TextLength > 0 Then
            textEditor.SelectionStart = textEditor.TextLength
          Else
            textEditor.SelectionStart = 0
          End If
          textEditor.SelectionLength = 0
      End Select

    ElseIf TypeOf control Is TextBoxBase Then

      Dim txt As TextBoxBase = DirectCast(control, TextBoxBase)

      Select Case selectionType

        Case FocusDesktopFieldAction.SelectionType.SelectAll
          ' Select-all is expressed as start 0 and length TextLength, because a plain TextBoxBase
          ' is handled through these properties here.
          txt.SelectionStart = 0
          txt.SelectionLength = txt.TextLength
        Case FocusDesktopFieldAction.SelectionType.Home
          txt.SelectionStart = 0
          txt.SelectionLength = 0
        Case FocusDesktopFieldAction.SelectionType.End
          If txt.TextLength > 0 Then
            txt.SelectionStart = txt.TextLength
          Else
            txt.SelectionStart = 0
          End If
          txt.SelectionLength = 0
      End Select


    ElseIf TypeOf control Is Infragistics.Win.UltraWinGrid.UltraGridCell Then

      Dim txt As Infragistics.Win.UltraWinGrid.UltraGridCell = DirectCast(control, Infragistics.Win.UltraWinGrid.UltraGridCell)

      Select Case selectionType

        Case FocusDesktopFieldAction.SelectionType.SelectAll
          txt.SelStart = 0
          txt.SelLength = txt.Text.Length
        Case FocusDesktopFieldAction.SelectionType.Home
          txt.SelStart = 0
          txt.SelLength = 0
        Case FocusDesktopFieldAction.SelectionType.End
          If txt.Text.Length > 0 Then
            txt.SelStart = txt.Text.Length - 1
          Else
            txt.SelStart = 0
          End If
          txt.SelLength = 0
      End Select

    ElseIf TypeOf control Is Infragistics.Win.UltraWinEditors.UltraWinEditorMaskedControlBase Then
      Dim txt As Infragistics.Win.UltraWinEditors.UltraWinEditorMaskedControlBase = DirectCast(control, Infragistics.Win.UltraWinEditors.UltraWinEditorMaskedControlBase)

      Select Case selectionType

        Case FocusDesktopFieldAction.SelectionType.SelectAll
          txt.SelectAll()
        Case FocusDesktopFieldAction.SelectionType.Home
          txt.SelectionStart = 0
          txt.SelectionLength = 0
        Case FocusDesktopFieldAction.SelectionType.End
      End Select

    End If

  End Sub

  ''' <summary>
  ''' Clears both flags. It is called at the start of each property-change dispatch and on
  ''' RunAdvRel's no-match path.
  ''' </summary>
  Public Sub ResetCachedVars()
    ProcessedAssetID = False
    IsFocusOverridden = False
  End Sub


  ''' <summary>
  ''' Registers or replaces the mapping, so the last call for a control decides which source field
  ''' its focus stands for.
  ''' </summary>
  Public Sub AddFocusableControl(ctl As Control, field As AdvRelSourceField)

    If Not _hshFocusControls.ContainsKey(ctl) Then
      _hshFocusControls.Add(ctl, field)
    Else
      _hshFocusControls(ctl) = field
    End If

  End Sub

  ''' <summary>
  ''' Follows ActiveControl down through nested ContainerControls to the first control that is not a
  ''' container. An embedded text box is replaced by its parent, so the registered editor is what
  ''' CheckFieldFocusConditionMet looks up. Returns Nothing for a Nothing parent or when no control
  ''' is active.
  ''' </summary>
  Public Function GetControlWithFocus(parent As ContainerControl) As Control

    If parent Is Nothing Then Return Nothing

    If TypeOf parent.ActiveControl Is ContainerControl Then

      Return GetControlWithFocus(DirectCast(parent.ActiveControl, ContainerControl))

    Else
      Dim ctl As Control = parent.ActiveControl
      If TypeOf ctl Is Infragistics.Win.EmbeddableTextBox Then
        ctl = CType(ctl, Infragistics.Win.EmbeddableTextBox).Parent
      End If
      Return ctl
    End If

  End Function

  ''' <summary>
  ''' Event data for SetValueListAction, carrying the target field name and the list of choices as a
  ''' DataView.
  ''' </summary>
  Public Class SetValueListActionEventArgs

    Inherits EventArgs

    Public Sub New(field As String, valuelist As DataView)
      Me.Field = field
      Me.ValueList = valuelist
    End Sub

    Public Property Field() As String
    Public Property ValueList() As DataView

  End Class

  ''' <summary>
  ''' A variable pattern takes precedence over a value list id, and when neither is set no event is
  ''' raised. With tokens "Bin1"="A", "Bin2"="B", "Name"="X" and the pattern "^bin", the table gets
  ''' rows A and B, each with the same display text and value and IsLabel False.
  ''' </summary>
  Public Sub DoSetValueListAction(action As SetValueListAction)

    If Not String.IsNullOrEmpty(action.ValueListVariablePattern) Then

      Dim toks As Dictionary(Of String, String) = action.GetTokensInScope()

      Dim dt As DataTable = New DataTable

      Dim colDisplayText As DataColumn = dt.Columns.Add("DisplayText", GetType(String))
      Dim colDataValue As DataColumn = dt.Columns.Add("DataValue", GetType(String))
      Dim colSeparator As DataColumn = dt.Columns.Add("IsLabel", GetType(Boolean))

      For Each kvPair In toks

        ' The key is matched case-insensitively. An invalid pattern throws ArgumentException,
        ' which RunActions reports before aborting the rule.
        If System.Text.RegularExpressions.Regex.IsMatch(kvPair.Key, action.ValueListVariablePattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
          dt.Rows.Add(kvPair.Value, kvPair.Value, False)
        End If

      Next

      ' The action itself is passed as sender so the handler can read any other settings it
      ' carries.
      RaiseEvent SetValueListAction(action, New SetValueListActionEventArgs(action.Field, New DataView(dt)))

    ElseIf action.ValueListId.HasValue Then

      'Run query to fetch list of values
      Dim valueListView As DataView = ZenneRixData.GetValueListValues(action.ValueListId.Value)

      RaiseEvent SetValueListAction(action, New SetValueListActionEventArgs(action.Field, valueListView))

    End If

  End Sub

  ''' <summary>
  ''' Builds and submits a separate AssetManifest from the action's token-replaced field values,
  ''' leaving AssetManifest.Current untouched. It returns False when the CurrentAssetId field is
  ''' missing, when AddAsset reports a reason, or when Submit reports an error, and RunActions turns
  ''' any False into an aborting exception.
  ''' </summary>
  Private Function DoSubmitBackgroundAsset(submitBackgroundAssetAction As SubmitBackgroundAssetAction) As Boolean

    Dim fields As Dictionary(Of AssetField, String) = submitBackgroundAssetAction.GetValues

    Dim manifest As New AssetManifest

    Dim currentAssetIdField As New AssetField(AssetFields.CurrentAssetId)

    If Not fields.ContainsKey(currentAssetIdField) Then
      Return False
    End If

    Dim currentAssetId As String = fields(currentAssetIdField)
    ' Tokens are replaced in the id before it becomes the input for AddAsset.
    currentAssetId = submitBackgroundAssetAction.ReplaceTokens(currentAssetId)

    For Each kvp In fields
      Dim fieldDef As AssetField = kvp.Key
      Dim value As String = kvp.Value
      value = submitBackgroundAssetAction.ReplaceTokens(value)

      Select Case fieldDef.Field
        Case AssetFields.CurrentAssetId
          manifest.CurrentId = value
        Case AssetFields.DestinationId
          manifest.DestinationId = value
        Case AssetFields.OwnerId
          manifest.OwnerId = value
        Case AssetFields.Status
          manifest.Status = value
        Case AssetFields.HistoryVariable
          manifest.HistoryVars.SetValue(fieldDef.VarId.Value, value)
        ' No asset exists yet in this loop. Item variables are applied by the second loop onto the
        ' asset that AddAsset creates.
        Case AssetFields.ItemVariable

      End Select

    Next

    Dim processAssetInput As New Elvetix.Contracts.Data.Asset.ProcessAssetInput(currentAssetId)
    processAssetInput.ProcessExtCarrier = False
    ' The current mode is cast to ScreenMode, and that enum's member name is sent as the process
    ' type.
    processAssetInput.ProcessType = CType(AssetManifest.Current.Mode, ScreenMode).ToString
    processAssetInput.ManifestId = manifest.ManifestId
    processAssetInput.DecodePurolator = False

    ' The asset is added to the new manifest, so its ManifestId ties the input to that manifest
    ' and not to the current one.
    If manifest.AddAsset(processAssetInput, True) <> InvalidManifestAddAssetReason.None Then
      Return False
    End If

    Dim bgAsset As Asset = manifest.ActiveAsset

    For Each kvp In fields

      Dim fieldDef As AssetField = kvp.Key
      Dim value As String = kvp.Value

      ' Only entries comparing equal to an ItemVariable field are applied, each using the entry's
      ' own VarId. Ids missing from the shared ItemVarProperties dictionary are skipped.
      If fieldDef = New AssetField(AssetFields.ItemVariable) Then
        Dim varId As Integer = fieldDef.VarId.Value
        value = submitBackgroundAssetAction.ReplaceTokens(value)

        If Asset.ItemVarProperties.ContainsKey(varId) Then
          bgAsset.ItemVars.SetValue(varId, value)
        End If
      End If

    Next

    'Do submission
    If manifest.Submit() <> SubmitErrorReason.NoError Then
      ' Any result other than NoError counts as failure. The background manifest is then simply
      ' dropped.
      Return False
    End If

    Return True

  End Function


End Module
