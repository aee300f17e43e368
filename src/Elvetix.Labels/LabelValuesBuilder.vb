' Builds dictionaries keyed by LabelField for label templates. One kind maps each field to a
' display caption the designer can offer. The other maps fields to real values taken from an asset
' or recipient record. Each public method starts from an empty dictionary and layers fills in a
' fixed order through AddValue, which overwrites, so a later fill replaces an earlier entry for
' the same field. The three var description collections decide which custom-variable fields
' appear, and the ProfileName delegate supplies profile text each time captions are filled.
Imports Elvetix.Contracts.Data.Core
Imports Elvetix.Core
Imports Elvetix.Core.Vars
Imports Elvetix.Contracts.Data.Asset

Public Class LabelValuesBuilder
    ''' <summary>
    ''' Any of the three collections may be Nothing; the matching Add*Var methods then return
    ''' without adding entries.
    ''' </summary>
    Private Property ItemVars As ElvetixVarDescriptionCollection
    Private Property HistoryVars As ElvetixVarDescriptionCollection
    Private Property RecipVars As ElvetixVarDescriptionCollection
    ''' <summary>
    ''' Invoked on every FillTemplateLabelValues call, so the profile text is read when a dictionary
    ''' is built, not when the builder is constructed; it must be set before any caption fill runs.
    ''' </summary>
    Private Property ProfileName As Func(Of String)

    ''' <summary>
    ''' Stores the references as given with no checks; validation happens only where each is used.
    ''' </summary>
    Public Sub New(ByVal itemVars As ElvetixVarDescriptionCollection, ByVal historyVars As ElvetixVarDescriptionCollection, ByVal recipVars As ElvetixVarDescriptionCollection, ByVal profileName As Func(Of String))

        Me.ItemVars = itemVars
        Me.HistoryVars = historyVars
        Me.RecipVars = recipVars
        Me.ProfileName = profileName
    End Sub

    ''' <summary>
    ''' Insert-or-replace keyed by LabelField equality, so repeated calls for the same field keep
    ''' only the last value instead of throwing as Dictionary.Add would.
    ''' </summary>
    Private Shared Sub AddValue(ByVal a As Dictionary(Of LabelField, Object), ByVal key As LabelField, ByVal value As Object)
        If a.ContainsKey(key) Then
            a(key) = value
        Else
            a.Add(key, value)
        End If
    End Sub

    ''' <summary>
    ''' Barcode captions are the designer field names plus value captions for enabled item,
    ''' recipient and history vars. There are no caption labels, page counters or var-name fields,
    ''' since a barcode encodes values rather than labels.
    ''' </summary>
    Public Function GetBarcodeComponentTemplateNames() As Dictionary(Of LabelField, Object)
        Dim hshNames As New Dictionary(Of LabelField, Object)
        FillTextLabelDesignerTemplateNames(hshNames)
        AddItemVarValues(hshNames, True)
        AddRecipVarValues(hshNames, True)
        AddHistoryVarValues(hshNames, True)
        Return hshNames
    End Function

    ''' <summary>
    ''' FillTemplateLabelValues runs before FillTextLabelDesignerTemplateNames, so the ProfileName
    ''' entry first holds the delegate's result and is then overwritten with the fixed caption
    ''' "Profile Name".
    ''' </summary>
    Public Function GetTextComponentTemplateNames() As Dictionary(Of LabelField, Object)
        Dim a As New Dictionary(Of LabelField, Object)
        FillTemplateLabelValues(a)
        FillTextLabelDesignerTemplateNames(a)
        FillCountTemplateNames(a)
        AddItemVars(a, True)
        AddRecipVars(a, True)
        AddHistoryVars(a, True)
        Return a
    End Function

    ''' <summary>
    ''' Static caption texts keyed by the Label_ fields, plus the ProfileName field set to whatever
    ''' the delegate returns at this moment.
    ''' </summary>
    Public Sub FillTemplateLabelValues(a As Dictionary(Of LabelField, Object))
        AddValue(a, New LabelField(LabelTemplateKey.Label_AssetId), "Tracking ID:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_AssetDate), "Tracking Date:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_ExternalCarrier), "Carrier:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_ClientName), "Client Name:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_CurrentId), "Current ID:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_DestinationId), "Destination ID:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_DestinationName), "Destination Name:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_OwnerId), "Owner ID:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_OwnerName), "Owner Name:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_ParentId), "Parent ID:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_Status), "Status:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_EmpId), "EmpID:")
        AddValue(a, New LabelField(LabelTemplateKey.Label_Name), "Name:")
        AddValue(a, New LabelField(LabelTemplateKey.ProfileName), ProfileName.Invoke())
    End Sub

    ''' <summary>
    ''' Human-readable names for every built-in data field, used as the selectable list in the
    ''' designer; ProfileName here is the literal "Profile Name".
    ''' </summary>
    Public Sub FillTextLabelDesignerTemplateNames(a As Dictionary(Of LabelField, Object))
        AddValue(a, New LabelField(LabelTemplateKey.Status), "Status")
        AddValue(a, New LabelField(LabelTemplateKey.AssetId), "Item ID")
        AddValue(a, New LabelField(LabelTemplateKey.ManifestId), "Manifest ID")
        AddValue(a, New LabelField(LabelTemplateKey.OriginalAssetID), "Original Item ID")
        AddValue(a, New LabelField(LabelTemplateKey.AssetDate), "Item Date")
        AddValue(a, New LabelField(LabelTemplateKey.ExternalCarrier), "External Carrier")
        AddValue(a, New LabelField(LabelTemplateKey.ClientName), "Client Name")
        AddValue(a, New LabelField(LabelTemplateKey.ParentId), "Parent")

        AddValue(a, New LabelField(LabelTemplateKey.RecipientName), "Recipient Name")
        AddValue(a, New LabelField(LabelTemplateKey.RecipientEmpId), "Recipient Employee ID")

        AddValue(a, New LabelField(LabelTemplateKey.OwnerId), "Owner ID")
        AddValue(a, New LabelField(LabelTemplateKey.OwnerName), "Owner Name")
        AddValue(a, New LabelField(LabelTemplateKey.OwnerLastName), "Owner Last Name")
        AddValue(a, New LabelField(LabelTemplateKey.OwnerFirstName), "Owner First Name")
        AddValue(a, New LabelField(LabelTemplateKey.OwnerEmailAddress), "Owner Email Address")

        AddValue(a, New LabelField(LabelTemplateKey.DestinationId), "Destination ID")
        AddValue(a, New LabelField(LabelTemplateKey.DestinationName), "Destination Name")
        AddValue(a, New LabelField(LabelTemplateKey.DestinationLastName), "Destination Last Name")
        AddValue(a, New LabelField(LabelTemplateKey.DestinationFirstName), "Destination First Name")
        AddValue(a, New LabelField(LabelTemplateKey.DestinationEmailAddress), "Destination Email Address")

        AddValue(a, New LabelField(LabelTemplateKey.CurrentId), "Current ID")
        AddValue(a, New LabelField(LabelTemplateKey.CurrentLastName), "Current Last Name")
        AddValue(a, New LabelField(LabelTemplateKey.CurrentFirstName), "Current First Name")
        AddValue(a, New LabelField(LabelTemplateKey.CurrentFullName), "Current Full Name")
        AddValue(a, New LabelField(LabelTemplateKey.CurrentEmailAddress), "Current Email Address")
        AddValue(a, New LabelField(LabelTemplateKey.ElvetixUsername), "Elvetix Username")

        AddValue(a, New LabelField(LabelTemplateKey.ProfileName), "Profile Name")
    End Sub

    ''' <summary>
    ''' Captions for the three page-position fields that GetAssetTemplateValues later fills from
    ''' AssetIndex and TotalNumAssets.
    ''' </summary>
    Public Sub FillCountTemplateNames(a As Dictionary(Of LabelField, Object))
        AddValue(a, New LabelField(LabelTemplateKey.PageIndex), "Page Index")
        AddValue(a, New LabelField(LabelTemplateKey.PageTotal), "Page Total")
        AddValue(a, New LabelField(LabelTemplateKey.PageCount), "Page Count")
    End Sub

    ''' <summary>
    ''' The fullest caption set: text captions, designer names, page counters, both image fields,
    ''' and name and value captions for enabled vars of all three kinds.
    ''' </summary>
    Public Function GetAllLabelDesignerTemplateNames() As Dictionary(Of LabelField, Object)
        Dim a As New Dictionary(Of LabelField, Object)
        FillTemplateLabelValues(a)
        FillTextLabelDesignerTemplateNames(a)
        FillCountTemplateNames(a)
        ' Image fields get no caption; they are added with Add because none of the earlier fills
        ' put these keys in, so no duplicate arises here.
        a.Add(New LabelField(LabelTemplateKey.Image_Snapshot), Nothing)
        a.Add(New LabelField(LabelTemplateKey.Image_Signature), Nothing)
        AddItemVars(a, True)
        AddRecipVars(a, True)
        AddHistoryVars(a, True)
        Return a
    End Function

    ''' <summary>
    ''' Uses Add, so a key already in the destination raises ArgumentException rather than being
    ''' replaced.
    ''' </summary>
    Private Sub AddPairRange(Of TKey, TValue)(hshDestination As Dictionary(Of TKey, TValue), hshSource As Dictionary(Of TKey, TValue))
        For Each kvp As KeyValuePair(Of TKey, TValue) In hshSource
            hshDestination.Add(kvp.Key, kvp.Value)
        Next
    End Sub

    Private Sub AddPairRange(hshDestination As Dictionary(Of String, Object), hshSource As Dictionary(Of String, Object))
        AddPairRange(Of String, Object)(hshDestination, hshSource)
    End Sub

    ''' <summary>
    ''' String-keyed twin of the LabelField AddValue, with the same last-write-wins rule.
    ''' </summary>
    Private Sub AddValue(ByVal hsh As Dictionary(Of String, Object), ByVal key As String, ByVal value As Object)

        If hsh.ContainsKey(key) Then
            hsh(key) = value
        Else
            hsh.Add(key, value)
        End If
    End Sub

    ''' <summary>
    ''' Each var yields an ItemVarName field carrying its Id, captioned as name then key, e.g. Id 3
    ''' named "Color" gives "Color (ItemVarName3)". With bOnlyAddEnabled False, disabled vars are
    ''' listed too.
    ''' </summary>
    Private Sub AddItemVarNames(hshDestination As Dictionary(Of LabelField, Object), bOnlyAddEnabled As Boolean)
        If ItemVars Is Nothing Then Return
        Dim lblFld As LabelField
        Dim varId As Integer
        For Each objItemVar As ElvetixVarDescription In ItemVars
            If (Not bOnlyAddEnabled) OrElse objItemVar.Enabled Then
                lblFld = New LabelField(LabelTemplateKey.ItemVarName, objItemVar.Id)
                lblFld.VarId = objItemVar.Id
                varId = objItemVar.Id
                Dim stVarName As String = "ItemVarName" & varId.ToString
                AddValue(hshDestination, lblFld, objItemVar.Name & " (" & stVarName & ")")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same walk as AddItemVarNames but for the ItemVar value field, e.g. "Color (ItemVar3)".
    ''' </summary>
    Private Sub AddItemVarValues(hshDestination As Dictionary(Of LabelField, Object), bOnlyAddEnabled As Boolean)
        If ItemVars Is Nothing Then Return
        Dim lblFld As LabelField
        Dim varId As Integer
        For Each objItemVar As ElvetixVarDescription In ItemVars
            If (Not bOnlyAddEnabled) OrElse objItemVar.Enabled Then
                lblFld = New LabelField(LabelTemplateKey.ItemVar, objItemVar.Id)
                varId = objItemVar.Id
                Dim stVarName As String = "ItemVar" & varId.ToString
                AddValue(hshDestination, lblFld, objItemVar.Name & " (" & stVarName & ")")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Names are added before values; the two use different LabelTemplateKey values, so neither
    ''' replaces the other.
    ''' </summary>
    Private Sub AddItemVars(ByVal hshDestination As Dictionary(Of LabelField, Object), bOnlyAddEnabled As Boolean)
        AddItemVarNames(hshDestination, bOnlyAddEnabled)
        AddItemVarValues(hshDestination, bOnlyAddEnabled)
    End Sub

    Private Sub AddHistoryVars(hshDestination As Dictionary(Of LabelField, Object), bOnlyAddEnabled As Boolean)
        AddHistoryVarNames(hshDestination, bOnlyAddEnabled)
        AddHistoryVarValues(hshDestination, bOnlyAddEnabled)
    End Sub

    ''' <summary>
    ''' History var name fields, captioned like item vars, e.g. "Due (HistVarName2)".
    ''' </summary>
    Private Sub AddHistoryVarNames(hshDestination As Dictionary(Of LabelField, Object), bOnlyAddEnabled As Boolean)
        If HistoryVars Is Nothing Then Return
        Dim lblFld As LabelField
        Dim varId As Integer
        For Each objHistoryVar As ElvetixVarDescription In HistoryVars
            If (Not bOnlyAddEnabled) OrElse objHistoryVar.Enabled Then
                lblFld = New LabelField(LabelTemplateKey.HistVarName, objHistoryVar.Id)
                varId = objHistoryVar.Id
                Dim stVarName As String = "HistVarName" & varId.ToString
                AddValue(hshDestination, lblFld, objHistoryVar.Name & " (" & stVarName & ")")
            End If
        Next
    End Sub

    ''' <summary>
    ''' History var value fields, e.g. "Due (HistVar2)".
    ''' </summary>
    Private Sub AddHistoryVarValues(hshDestination As Dictionary(Of LabelField, Object), bOnlyAddEnabled As Boolean)
        If HistoryVars Is Nothing Then Return
        Dim lblFld As LabelField
        Dim varId As Integer
        For Each objHistoryVar As ElvetixVarDescription In HistoryVars
            If (Not bOnlyAddEnabled) OrElse objHistoryVar.Enabled Then
                lblFld = New LabelField(LabelTemplateKey.HistVar, objHistoryVar.Id)
                varId = objHistoryVar.Id
                Dim stVarName As String = "HistVar" & varId.ToString
                AddValue(hshDestination, lblFld, objHistoryVar.Name & " (" & stVarName & ")")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recipient var name captions put the key first and the var name in parentheses, e.g. Id 4
    ''' named "Dept" gives "RecipVarName4 (Dept)", the reverse of the item and history forms.
    ''' </summary>
    Private Sub AddRecipVarNames(hshDestination As Dictionary(Of LabelField, Object), bOnlyAddEnabled As Boolean)
        If RecipVars Is Nothing Then Return
        Dim lblFld As LabelField
        Dim varId As Integer
        For Each objRecipVar As ElvetixVarDescription In RecipVars
            If (Not bOnlyAddEnabled) OrElse objRecipVar.Enabled Then
                lblFld = New LabelField(LabelTemplateKey.RecipVarName, objRecipVar.Id)
                varId = objRecipVar.Id
                Dim stVarName As String = "RecipVarName" & varId.ToString
                AddValue(hshDestination, lblFld, stVarName & " (" & objRecipVar.Name & ")")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each recipient var produces three value fields, one for each role (destination, owner,
    ''' current). For Id 4 named "Dept" they read "Dept (Destination RecipVar4)", "Dept (Owner
    ''' RecipVar4)" and "Dept (Current RecipVar4)".
    ''' </summary>
    Private Sub AddRecipVarValues(hshDestination As Dictionary(Of LabelField, Object), bOnlyAddEnabled As Boolean)
        If RecipVars Is Nothing Then Return
        Dim lblFld As LabelField
        Dim varId As Integer
        For Each objRecipVar As ElvetixVarDescription In RecipVars
            If (Not bOnlyAddEnabled) OrElse objRecipVar.Enabled Then
                ' VarId is assigned after construction here rather than passed to the constructor
                ' as the other var methods do.
                lblFld = New LabelField(LabelTemplateKey.DestinationRecipVar)
                lblFld.VarId = objRecipVar.Id
                varId = objRecipVar.Id
                Dim stVarName As String = "Destination RecipVar" & varId.ToString
                AddValue(hshDestination, lblFld, objRecipVar.Name & " (" & stVarName & ")")

                lblFld = New LabelField(LabelTemplateKey.OwnerRecipVar)
                lblFld.VarId = objRecipVar.Id
                stVarName = "Owner RecipVar" & varId.ToString
                AddValue(hshDestination, lblFld, objRecipVar.Name & " (" & stVarName & ")")

                lblFld = New LabelField(LabelTemplateKey.CurrentRecipVar)
                lblFld.VarId = objRecipVar.Id
                stVarName = "Current RecipVar" & varId.ToString
                AddValue(hshDestination, lblFld, objRecipVar.Name & " (" & stVarName & ")")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Name captions first, then the three role value captions, over every var when called with
    ''' False.
    ''' </summary>
    Private Sub AddRecipVars(hshDestination As Dictionary(Of LabelField, Object), bOnlyAddEnabled As Boolean)
        AddRecipVarNames(hshDestination, bOnlyAddEnabled)
        AddRecipVarValues(hshDestination, bOnlyAddEnabled)
    End Sub

    ''' <summary>
    ''' Fills fields from one recipient with no asset. The same record supplies the owner,
    ''' destination and recipient fields, and captions for all recipient vars, enabled or not, are
    ''' included.
    ''' </summary>
    Public Function GetRecipientTemplateValues(ByVal recip As Elvetix.Contracts.Data.Recipient.RecipientRecord) As Dictionary(Of LabelField, Object)
        If recip Is Nothing Then Throw New ArgumentNullException("recip")
        Dim output As New Dictionary(Of LabelField, Object)
        ' Captions go in first so the recipient's data added below replaces any caption that
        ' shares a field.
        FillTemplateLabelValues(output)
        AddRecipVars(output, False)
        AddValue(output, New LabelField(LabelTemplateKey.OwnerId), recip.EmpId)
        AddValue(output, New LabelField(LabelTemplateKey.OwnerName), recip.FullName)
        AddValue(output, New LabelField(LabelTemplateKey.OwnerEmailAddress), recip.EmailAddress)
        AddValue(output, New LabelField(LabelTemplateKey.OwnerLastName), recip.LastName)
        AddValue(output, New LabelField(LabelTemplateKey.OwnerFirstName), recip.FirstName)

        AddValue(output, New LabelField(LabelTemplateKey.DestinationId), recip.EmpId)
        AddValue(output, New LabelField(LabelTemplateKey.DestinationName), recip.FullName)
        AddValue(output, New LabelField(LabelTemplateKey.DestinationFirstName), recip.FirstName)
        AddValue(output, New LabelField(LabelTemplateKey.DestinationLastName), recip.LastName)
        AddValue(output, New LabelField(LabelTemplateKey.DestinationEmailAddress), recip.EmailAddress)

        AddValue(output, New LabelField(LabelTemplateKey.RecipientName), recip.FullName)
        AddValue(output, New LabelField(LabelTemplateKey.RecipientEmpId), recip.EmpId)
        ' Recipient var values land only on DestinationRecipVar fields keyed by each value's ID;
        ' no owner or current role values are set here.
        If Not recip.RecipVars Is Nothing Then
            For Each rv As Elvetix.Core.Vars.ElvetixVarValue In recip.RecipVars
                AddValue(output, New LabelField(LabelTemplateKey.DestinationRecipVar, rv.ID), rv.Value)
            Next
        End If
        Return output
    End Function

    ''' <summary>
    ''' Builds the printable values for one asset. It throws ArgumentNullException when the input or
    ''' its Asset is Nothing. Enabled var name captions and text captions are added first, then the
    ''' asset's own fields and var values. Last come three independent recipient sections for
    ''' destination, owner and current.
    ''' </summary>
    Public Function GetAssetTemplateValues(ByVal assetInput As AssetLabelInput) As Dictionary(Of LabelField, Object)
        If assetInput Is Nothing Then Throw New ArgumentNullException("assetInput")
        If assetInput.Asset Is Nothing Then Throw New ArgumentNullException("Asset")
        Dim asset As AssetRecord = assetInput.Asset
        Dim output As New Dictionary(Of LabelField, Object)

        AddItemVarNames(output, True)
        AddHistoryVarNames(output, True)
        AddRecipVarNames(output, True)
        FillTemplateLabelValues(output)
        AddValue(output, New LabelField(LabelTemplateKey.AssetId), asset.AssetID)
        AddValue(output, New LabelField(LabelTemplateKey.OriginalAssetID), asset.OriginalAssetId)
        ' DateLocal is turned into text with ToString, so the printed format follows the current
        ' culture.
        AddValue(output, New LabelField(LabelTemplateKey.AssetDate), asset.DateLocal.ToString)
        AddValue(output, New LabelField(LabelTemplateKey.ExternalCarrier), asset.ExternalCarrier)
        AddValue(output, New LabelField(LabelTemplateKey.ClientName), asset.ClientName)
        AddValue(output, New LabelField(LabelTemplateKey.ElvetixUsername), asset.ElvetixUsername)
        AddValue(output, New LabelField(LabelTemplateKey.ManifestId), asset.ManifestID)
        AddValue(output, New LabelField(LabelTemplateKey.ParentId), asset.ParentID)
        AddValue(output, New LabelField(LabelTemplateKey.Status), asset.Status)
        ' Prefers embedded image data; when it is Nothing or has length 0, the image ID is stored
        ' instead, so the field may hold either the data or an identifier.
        AddValue(output, New LabelField(LabelTemplateKey.Image_Snapshot), If((Not asset.ImageData Is Nothing) AndAlso (asset.ImageData.Length > 0), DirectCast(asset.ImageData, Object), asset.ImageID))
        AddValue(output, New LabelField(LabelTemplateKey.Image_Signature), If((Not asset.SignatureData Is Nothing) AndAlso (asset.SignatureData.Length > 0), DirectCast(asset.SignatureData, Object), asset.SignatureID))
        AddValue(output, New LabelField(LabelTemplateKey.PageIndex), assetInput.AssetIndex)
        AddValue(output, New LabelField(LabelTemplateKey.PageTotal), assetInput.TotalNumAssets)
        ' Formats position as text, e.g. AssetIndex 2 and TotalNumAssets 5 give "2 of 5".
        AddValue(output, New LabelField(LabelTemplateKey.PageCount), assetInput.AssetIndex.ToString & " of " & assetInput.TotalNumAssets.ToString)
        ' Item and history values are keyed by each value's ID and sit beside the name captions
        ' added above.
        For Each itemVar As Elvetix.Core.Vars.ElvetixVarValue In asset.ItemVars
            AddValue(output, New LabelField(LabelTemplateKey.ItemVar, itemVar.ID), itemVar.Value)
        Next
        For Each histVar As Elvetix.Core.Vars.ElvetixVarValue In asset.HistoryVars
            AddValue(output, New LabelField(LabelTemplateKey.HistVar, histVar.ID), histVar.Value)
        Next

        ' Each recipient section has its own Try, so an exception partway keeps entries already
        ' added in that section and the later sections still run; the exception itself is
        ' discarded.
        Try
            ' Both IDs come from the asset, so they are present even when no Destination record
            ' was supplied; name and email fields appear only with a record.
            AddValue(output, New LabelField(LabelTemplateKey.RecipientEmpId), asset.DestinationID)
            AddValue(output, New LabelField(LabelTemplateKey.DestinationId), asset.DestinationID)
            Dim dest As Elvetix.Contracts.Data.Recipient.RecipientRecord = assetInput.Destination
            If Not dest Is Nothing Then
                AddValue(output, New LabelField(LabelTemplateKey.RecipientName), dest.FullName)
                AddValue(output, New LabelField(LabelTemplateKey.DestinationLastName), dest.LastName)
                AddValue(output, New LabelField(LabelTemplateKey.DestinationFirstName), dest.FirstName)
                AddValue(output, New LabelField(LabelTemplateKey.DestinationName), dest.FullName)
                AddValue(output, New LabelField(LabelTemplateKey.DestinationEmailAddress), dest.EmailAddress)
                ' Always asks for var IDs 1 through 10, independent of how many recipient vars are
                ' described; a failure at, say, ID 4 leaves IDs 1 to 3 filled and skips the rest
                ' of this section.
                For varId As Integer = 1 To 10
                    AddValue(output, New LabelField(LabelTemplateKey.DestinationRecipVar, varId), dest.RecipVars.GetValue(varId))
                Next
            End If
        Catch ex As Exception

        End Try

        Try
            ' Owner ID comes from the asset; owner name and email fields exist in the output only
            ' when an Owner record is given, since the designer-name captions are not filled here.
            AddValue(output, New LabelField(LabelTemplateKey.OwnerId), asset.OwnerID)
            Dim owner As Elvetix.Contracts.Data.Recipient.RecipientRecord = assetInput.Owner
            If Not owner Is Nothing Then
                AddValue(output, New LabelField(LabelTemplateKey.OwnerName), owner.FullName)
                AddValue(output, New LabelField(LabelTemplateKey.OwnerFirstName), owner.FirstName)
                AddValue(output, New LabelField(LabelTemplateKey.OwnerLastName), owner.LastName)
                AddValue(output, New LabelField(LabelTemplateKey.OwnerEmailAddress), owner.EmailAddress)
                For varId As Integer = 1 To 10
                    AddValue(output, New LabelField(LabelTemplateKey.OwnerRecipVar, varId), owner.RecipVars.GetValue(varId))
                Next
            End If
        Catch ex As Exception

        End Try

        Try
            Dim curr As Elvetix.Contracts.Data.Recipient.RecipientRecord = assetInput.Current
            ' Current ID is taken from the asset whether or not a Current record exists.
            AddValue(output, New LabelField(LabelTemplateKey.CurrentId), asset.CurrentID)
            If Not curr Is Nothing Then
                AddValue(output, New LabelField(LabelTemplateKey.CurrentLastName), curr.LastName)
                AddValue(output, New LabelField(LabelTemplateKey.CurrentFirstName), curr.FirstName)
                AddValue(output, New LabelField(LabelTemplateKey.CurrentFullName), curr.FullName)
                AddValue(output, New LabelField(LabelTemplateKey.CurrentEmailAddress), curr.EmailAddress)
                For varId As Integer = 1 To 10
                    AddValue(output, New LabelField(LabelTemplateKey.CurrentRecipVar, varId), curr.RecipVars.GetValue(varId))
                Next
            End If
        Catch ex As Exception

        End Try

        ' The result mixes the var name captions added first with the actual values, so templates
        ' can show both a name and its value.
        Return output
    End Function
End Class
