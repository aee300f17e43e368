' Builds an Infragistics toolbar menu that lists label template fields as checkable buttons, and
' later checks one of those buttons by field. BuildLabelTemplateValueSelector registers every
' popup, header label and button in the manager's Tools collection, sorts each field's button into
' a category popup by its Field value, then nests the non-empty popups under one root popup that
' it returns. Each button's key is "LTK." plus the field's ToStringKey, and SelectTemplateValue
' rebuilds that same key, so it only finds buttons the builder has already added to the same
' manager. All buttons share one option set, so checking one through either method unchecks the
' others.
Imports Infragistics.Win.UltraWinToolbars

Public Module LabelComponentHelper


    ''' <summary>
    ''' Returns True only when a button for the field exists and has been checked; a missing button
    ''' or a Nothing field leaves the menu unchanged and returns False, while a Nothing manager
    ''' throws first.
    ''' </summary>
    Public Function SelectTemplateValue(ByVal mgr As UltraToolbarsManager, ByVal key As Elvetix.Labels.LabelField) As Boolean

        If mgr Is Nothing Then Throw New ArgumentNullException(NameOf(mgr))
        ' A Field of 0 is turned away just like a Nothing key, so no tool lookup is made for it.
        If key Is Nothing OrElse key.Field = 0 Then Return False

        ' Must match the key built for each button in BuildLabelTemplateValueSelector; changing
        ' the prefix or ToStringKey in one place alone makes every lookup miss.
        Dim ctlName = "LTK." & key.ToStringKey()
        If mgr.Tools.Exists(ctlName) Then
            ' DirectCast throws InvalidCastException if a different tool type is registered under
            ' this key. Because the button belongs to the shared option set, checking it clears
            ' any other checked field button.
            DirectCast(mgr.Tools(ctlName), StateButtonTool).Checked = True
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Each dictionary entry becomes one StateButtonTool whose caption is the value as text and
    ''' whose Tag is the LabelField, so a click handler can read the field back from the tool. The
    ''' caller places the returned root popup on a toolbar or menu.
    ''' </summary>
    Public Function BuildLabelTemplateValueSelector(ByVal mgr As UltraToolbarsManager, ByVal hshValues As Dictionary(Of Elvetix.Labels.LabelField, Object)) As PopupMenuTool

        If mgr Is Nothing Then Throw New ArgumentNullException(NameOf(mgr))
        If hshValues Is Nothing Then Throw New ArgumentNullException(NameOf(hshValues))

        ' Root popup handed back to the caller; the name and title fields go into it directly, and
        ' every other category arrives as a nested popup after the loop.
        Dim popLabelTemplateKeys As New PopupMenuTool("LabelTemplateKeysPopup")

        Dim popLabel As New PopupMenuTool("Label Popup")
        popLabel.SharedProps.Caption = "Labels"
        Dim popDest As New PopupMenuTool("Destination Popup")
        popDest.SharedProps.Caption = "Destination"
        Dim popOwner As New PopupMenuTool("Owner Popup")
        popOwner.SharedProps.Caption = "Owner"
        Dim popCurr As New PopupMenuTool("Current Popup")
        popCurr.SharedProps.Caption = "Current Location"

        Dim lblItemVars As New LabelTool("ItemVariablesLabel")
        lblItemVars.SharedProps.Caption = "Item Variables"
        lblItemVars.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.ZenneRixUiHelper.SelectImage(Elvetix.Core.Win.UI.SharedResourceHelper.ItemVariable_Dark_Small, Elvetix.Core.Win.UI.SharedResourceHelper.ItemVariable_Dark_HighContrast_Small)
        Elvetix.Core.Win.UI.ZenneRixUiHelper.ApplyControlTheme(lblItemVars)

        Dim popItemVars As New PopupMenuTool("ItemVarPopup")
        popItemVars.SharedProps.Caption = "Item Vars"
        Dim popItemVarNames As New PopupMenuTool("ItemVarNamesPopup")
        popItemVarNames.SharedProps.Caption = "Item Var Names"

        Dim lblHistVars As New LabelTool("HistVarLabel")
        lblHistVars.SharedProps.Caption = "History Variables"
        lblHistVars.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.ZenneRixUiHelper.SelectImage(Elvetix.Core.Win.UI.SharedResourceHelper.Notepad_Dark_16x16, Elvetix.Core.Win.UI.SharedResourceHelper.Notepad_Dark_HighContrast_16x16)
        Elvetix.Core.Win.UI.ZenneRixUiHelper.ApplyControlTheme(lblHistVars)

        Dim popHistVars As New PopupMenuTool("HistVarPopup")
        popHistVars.SharedProps.Caption = "History Vars"
        Dim popHistVarNames As New PopupMenuTool("HistVarNamesPopup")
        popHistVarNames.SharedProps.Caption = "History Var Names"

        Dim lblRecipVars As New LabelTool("RecipVarLabel")
        lblRecipVars.SharedProps.Caption = "Recipient Variables"
        lblRecipVars.SharedProps.AppearancesSmall.Appearance.Image = Elvetix.Core.Win.UI.ZenneRixUiHelper.SelectImage(Elvetix.Core.Win.UI.SharedResourceHelper.RecipLoc_Dark_Small, Elvetix.Core.Win.UI.SharedResourceHelper.RecipLoc_Dark_HighContrast_Small)
        Elvetix.Core.Win.UI.ZenneRixUiHelper.ApplyControlTheme(lblRecipVars)
        Dim popRecipVarsDest As New PopupMenuTool("DestRecipVarsPopup")
        popRecipVarsDest.SharedProps.Caption = "Destination Recipient Vars"
        Dim popRecipVarsOwner As New PopupMenuTool("OwnerRecipVarsPopup")
        popRecipVarsOwner.SharedProps.Caption = "Owner Recipient Vars"
        Dim popRecipVarsCurr As New PopupMenuTool("CurrentRecipVarsPopup")
        popRecipVarsCurr.SharedProps.Caption = "Current Recipient Vars"
        Dim popRecipVarNames As New PopupMenuTool("RecipVarNamesPopup")
        popRecipVarNames.SharedProps.Caption = "Recipient Var Names"
        Dim popMisc As New PopupMenuTool("MiscPopup")
        popMisc.SharedProps.Caption = "Miscellaneous"

        ' AddTool works by key, so every popup and label must be in mgr.Tools before any popup
        ' refers to it. The keys are fixed strings, so a second call on the same manager reuses
        ' the same keys.
        mgr.Tools.AddRange(New ToolBase() {popLabelTemplateKeys, popItemVars, popItemVarNames, popHistVars, popHistVarNames, popRecipVarsDest, popRecipVarsOwner, popRecipVarsCurr, popRecipVarNames, popMisc, popLabel, popOwner, popDest, popCurr, lblItemVars, lblHistVars, lblRecipVars})

        ' One option set holds every field button; the value Add returns is used to fetch the new
        ' set back from OptionSets.
        Dim setLbl = mgr.OptionSets(mgr.OptionSets.Add(True, "LabelTemplateOption"))
        For Each item In hshValues
            Dim btnLblCtl As New StateButtonTool("LTK." & item.Key.ToStringKey())
            btnLblCtl.SharedProps.Caption = Convert.ToString(item.Value)
            btnLblCtl.SharedProps.Tag = item.Key
            ' The button is registered with the manager first, then joins the option set, and only
            ' then is its key placed in a popup.
            mgr.Tools.Add(btnLblCtl)
            btnLblCtl.OptionSet = setLbl

            Select Case item.Key.Field
                Case Elvetix.Labels.LabelTemplateKey.FirstName,
                   Elvetix.Labels.LabelTemplateKey.MiddleName,
                   Elvetix.Labels.LabelTemplateKey.LastName,
                   Elvetix.Labels.LabelTemplateKey.Suffix,
                   Elvetix.Labels.LabelTemplateKey.FullName,
                   Elvetix.Labels.LabelTemplateKey.TitleAbbrv,
                   Elvetix.Labels.LabelTemplateKey.TitleDesc

                    ' The seven fields in this Case sit directly in the root popup, ahead of the
                    ' category popups that are appended after the loop.
                    popLabelTemplateKeys.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.Company_Code,
                   Elvetix.Labels.LabelTemplateKey.Company_Name,
                   Elvetix.Labels.LabelTemplateKey.Department_Code,
                   Elvetix.Labels.LabelTemplateKey.Department_Name,
                   Elvetix.Labels.LabelTemplateKey.Location

                    popCurr.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.Dest_Address1,
                   Elvetix.Labels.LabelTemplateKey.Dest_Address2,
                   Elvetix.Labels.LabelTemplateKey.DestDepartmentName,
                   Elvetix.Labels.LabelTemplateKey.DestCompanyName,
                   Elvetix.Labels.LabelTemplateKey.Dest_Location

                    popDest.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.Owner_Address1,
                   Elvetix.Labels.LabelTemplateKey.Owner_Address2,
                   Elvetix.Labels.LabelTemplateKey.OwnerDepartmentName,
                   Elvetix.Labels.LabelTemplateKey.OwnerCompanyName,
                   Elvetix.Labels.LabelTemplateKey.OwnerLocation

                    popOwner.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.ItemVariables

                    popItemVars.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.ItemVariableNames

                    popItemVarNames.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.HistVariables

                    popHistVars.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.HistVariableNames

                    popHistVarNames.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.DestRecipVars

                    popRecipVarsDest.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.OwnerRecipVars

                    popRecipVarsOwner.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.CurrentRecipVars

                    popRecipVarsCurr.Tools.AddTool(btnLblCtl.Key)

                Case Elvetix.Labels.LabelTemplateKey.RecipVariableNames

                    popRecipVarNames.Tools.AddTool(btnLblCtl.Key)

                Case Else

                    ' Fields matched by no Case go to Labels when Field is from 1 to 13 inclusive
                    ' and to Miscellaneous otherwise; for example Field 13 lands under Labels,
                    ' while 14, 0 or a negative value lands under Miscellaneous.
                    If item.Key.Field >= 1 AndAlso item.Key.Field <= 13 Then
                        popLabel.Tools.AddTool(btnLblCtl.Key)
                    Else
                        popMisc.Tools.AddTool(btnLblCtl.Key)
                    End If

            End Select
        Next

        ' Category popups are attached in this fixed order and only when at least one button
        ' landed in them, so a category with no fields never shows an empty submenu.
        If popOwner.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popOwner.Key)
        If popDest.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popDest.Key)
        If popCurr.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popCurr.Key)
        If popMisc.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popMisc.Key)
        If popLabel.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popLabel.Key)
        ' The three header labels are added without a count check, so each heading appears even
        ' when none of the popups under it has entries.
        popLabelTemplateKeys.Tools.AddTool(lblItemVars.Key)
        If popItemVars.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popItemVars.Key)
        If popItemVarNames.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popItemVarNames.Key)
        popLabelTemplateKeys.Tools.AddTool(lblHistVars.Key)
        If popHistVars.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popHistVars.Key)
        If popHistVarNames.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popHistVarNames.Key)
        popLabelTemplateKeys.Tools.AddTool(lblRecipVars.Key)
        If popRecipVarsDest.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popRecipVarsDest.Key)
        If popRecipVarsOwner.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popRecipVarsOwner.Key)
        If popRecipVarsCurr.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popRecipVarsCurr.Key)
        ' AddTool returns the new tool instance, which is marked IsFirstInGroup so a separator is
        ' drawn before the Recipient Var Names entry; when that popup is empty, neither the entry
        ' nor the separator appears.
        If popRecipVarNames.Tools.Count > 0 Then popLabelTemplateKeys.Tools.AddTool(popRecipVarNames.Key).InstanceProps.IsFirstInGroup = True

        Return popLabelTemplateKeys

    End Function


    Public Enum LabelTemplateCategory
        Misc = 0
        ItemVars = 1
        ItemVarNames = 2
        RecipVars = 3
        RecipVarValues = 4
        HistoryVars = 5
        HistoryVarValues = 6
    End Enum

End Module
