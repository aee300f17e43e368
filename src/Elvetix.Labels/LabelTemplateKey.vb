''' <summary>
''' Pairs each numeric label template key with a LabelTemplateKeyAttribute that holds a tag string
''' and, on most members, a dotted data path. Values fall into bands: 1–13 carry "(ItemName)" tags
''' with "Label." paths, 100–132 item, recipient and print values, 200–201 images, and 300–559
''' per-number variable keys that are marked Obsolete and carry a tag only. From 600, one key stands
''' for a whole numbered series through a {0} slot in its path, while 999 and 1000 stand alone.
''' Every member after KioskPrintQueueId reuses an earlier value under another name and repeats that
''' member's attribute, so one number can be reached by several names.
''' </summary>
Public Enum LabelTemplateKey
    ''' <summary>
    ''' Takes 0 as the first member with no initializer, which is also what an unassigned
    ''' LabelTemplateKey holds; it is the only member with no LabelTemplateKeyAttribute.
    ''' </summary>
    [None]
    ''' <summary>
    ''' Members 1–13 pair a "(ItemName)" tag with a "Label." path, while their "(ItemValue)"
    ''' partners from 100 up use "Asset." paths; Label_AssetId and AssetId share the tag suffix
    ''' "ItemID" but not the prefix or the path.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemName) ItemID", "Label.AssetId")> Label_AssetId = 1
    <LabelTemplateKeyAttribute("(ItemName) ItemDate", "Label.AssetDate")> Label_AssetDate = 2
    <LabelTemplateKeyAttribute("(ItemName) Carrier", "Label.ExternalCarrier")> Label_ExternalCarrier = 3
    <LabelTemplateKeyAttribute("(ItemName) ClientName", "Label.ClientName")> Label_ClientName = 4
    <LabelTemplateKeyAttribute("(ItemName) CurrentID", "Label.CurrentId")> Label_CurrentId = 5
    <LabelTemplateKeyAttribute("(ItemName) DestinationID", "Label.DestinationId")> Label_DestinationId = 6
    <LabelTemplateKeyAttribute("(ItemName) DestinationName", "Label.DestinationName")> Label_DestinationName = 7
    <LabelTemplateKeyAttribute("(ItemName) OwnerID", "Label.OwnerId")> Label_OwnerId = 18
    <LabelTemplateKeyAttribute("(ItemName) OwnerName", "Label.OwnerName")> Label_OwnerName = 9
    <LabelTemplateKeyAttribute("(ItemName) Parent", "Label.ParentId")> Label_ParentId = 10
    <LabelTemplateKeyAttribute("(ItemName) Status", "Label.Status")> Label_Status = 11
    ''' <summary>
    ''' The tag suffixes "Name" and "EmpID" here match the "(RecipientValue)" members at 111 and
    ''' 116, not an "(ItemValue)" member.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemName) Name", "Label.Name")> Label_Name = 12
    <LabelTemplateKeyAttribute("(ItemName) EmpID", "Label.EmpId")> Label_EmpId = 13

    ''' <summary>
    ''' Values from 100 mix "(ItemValue)", "(RecipientValue)" and "(Elvetix)" tags, so the numeric
    ''' band does not fix the tag kind; only the prefix inside the tag does.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemValue) ItemID", "Asset.Id")> AssetId = 100
    ''' <summary>
    ''' Declared out of numeric order; Enum.GetValues sorts by value rather than by declaration, so
    ''' 117 comes after PageTotal (115) and RecipientEmpId (116).
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemValue) OrigItemID", "Asset.OriginalId")> OriginalAssetID = 117
    <LabelTemplateKeyAttribute("(ItemValue) ItemDate", "Asset.ScanDate")> AssetDate = 101
    <LabelTemplateKeyAttribute("(ItemValue) Carrier", "Asset.ExternalCarrier")> ExternalCarrier = 102
    <LabelTemplateKeyAttribute("(ItemValue) ClientName", "Asset.ClientName")> ClientName = 103
    <LabelTemplateKeyAttribute("(ItemValue) CurrentID", "Asset.Current.Id")> CurrentId = 104
    <LabelTemplateKeyAttribute("(ItemValue) DestinationName", "Asset.Destination.Fullname")> DestinationName = 105
    <LabelTemplateKeyAttribute("(ItemValue) DestinationID", "Asset.Destination.Id")> DestinationId = 106
    <LabelTemplateKeyAttribute("(ItemValue) OwnerID", "Asset.Owner.Id")> OwnerId = 107
    <LabelTemplateKeyAttribute("(ItemValue) OwnerName", "Asset.Owner.Fullname")> OwnerName = 108
    <LabelTemplateKeyAttribute("(ItemValue) Parent", "Asset.ParentId")> ParentId = 109
    <LabelTemplateKeyAttribute("(ItemValue) Status", "Asset.Status")> Status = 110
    ''' <summary>
    ''' DestinationName (105) and RecipientName (111) share the "Asset.Destination.Fullname" path,
    ''' as DestinationId (106) and RecipientEmpId (116) share "Asset.Destination.Id"; going from a
    ''' path back to a member finds two values, told apart only by their tags.
    ''' </summary>
    <LabelTemplateKeyAttribute("(RecipientValue) Name", "Asset.Destination.Fullname")> RecipientName = 111
    <LabelTemplateKeyAttribute("(RecipientValue) EmpID", "Asset.Destination.Id")> RecipientEmpId = 116
    ''' <summary>
    ''' PageCount's path sits under "Print." next to PageIndex and PageTotal, while ProfileName's
    ''' sits under "Elvetix.".
    ''' </summary>
    <LabelTemplateKeyAttribute("(Elvetix) PageCount", "Print.Page.Count")> PageCount = 112
    <LabelTemplateKeyAttribute("(Elvetix) ProfileName", "Elvetix.Profile.Name")> ProfileName = 113
    ''' <summary>
    ''' These two tags use braces and no parenthesised prefix; DateTimeNow is the only other member
    ''' between 100 and 132 whose tag lacks one.
    ''' </summary>
    <LabelTemplateKeyAttribute("{index}", "Print.Page.Index")> PageIndex = 114
    <LabelTemplateKeyAttribute("{total}", "Print.Page.Total")> PageTotal = 115
    <LabelTemplateKeyAttribute("(ItemValue) OwnerLastName", "Asset.Owner.LastName")> OwnerLastName = 120
    <LabelTemplateKeyAttribute("(ItemValue) OwnerFirstName", "Asset.Owner.FirstName")> OwnerFirstName = 121
    <LabelTemplateKeyAttribute("(ItemValue) CurrentLastName", "Asset.Current.LastName")> CurrentLastName = 122
    <LabelTemplateKeyAttribute("(ItemValue) CurrentFirstName", "Asset.Current.FirstName")> CurrentFirstName = 123
    <LabelTemplateKeyAttribute("(ItemValue) ElvetixUsername", "Asset.ElvetixUsername")> ElvetixUsername = 124
    <LabelTemplateKeyAttribute("(ItemValue) DestinationLastName", "Asset.Destination.LastName")> DestinationLastName = 125
    <LabelTemplateKeyAttribute("(ItemValue) DestinationFirstName", "Asset.Destination.FirstName")> DestinationFirstName = 126
    ''' <summary>
    ''' The path is the single segment "Now"; KioskPrintQueueId's is the only other path in this
    ''' enum with no dot.
    ''' </summary>
    <LabelTemplateKeyAttribute("Current Date & Time", "Now")> DateTimeNow = 127
    <LabelTemplateKeyAttribute("(ItemValue) CurrentEmailAddress", "Asset.Current.EmailAddress")> CurrentEmailAddress = 130
    <LabelTemplateKeyAttribute("(ItemValue) OwnerEmailAddress", "Asset.Owner.EmailAddress")> OwnerEmailAddress = 131
    <LabelTemplateKeyAttribute("(ItemValue) DestinationEmailAddress", "Asset.Destination.EmailAddress")> DestinationEmailAddress = 132
    ''' <summary>
    ''' CustomerSnapshot and CustomerSignature further down reuse the values 200 and 201 with
    ''' identical attributes.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemImageValue) Snapshot", "Asset.Snapshot")> Image_Snapshot = 200
    <LabelTemplateKeyAttribute("(ItemImageValue) Signature", "Asset.Signature")> Image_Signature = 201

    ''' <summary>
    ''' Each member from 300 to 559 is marked Obsolete, so naming it in code raises a compiler
    ''' warning. Within a band the value is the band start plus the number minus one: ItemVar5 is
    ''' 300 + 5 − 1 = 304 and ItemVar20 is 319.
    ''' </summary>
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue1)")> ItemVar1 = 300
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue2)")> ItemVar2 = 301
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue3)")> ItemVar3 = 302
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue4)")> ItemVar4 = 303
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue5)")> ItemVar5 = 304
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue6)")> ItemVar6 = 305
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue7)")> ItemVar7 = 306
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue8)")> ItemVar8 = 307
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue9)")> ItemVar9 = 308
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue10)")> ItemVar10 = 309
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue11)")> ItemVar11 = 310
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue12)")> ItemVar12 = 311
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue13)")> ItemVar13 = 312
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue14)")> ItemVar14 = 313
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue15)")> ItemVar15 = 314
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue16)")> ItemVar16 = 315
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue17)")> ItemVar17 = 316
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue18)")> ItemVar18 = 317
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue19)")> ItemVar19 = 318
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarValue20)")> ItemVar20 = 319

    ''' <summary>
    ''' Each name sits 50 above its value: ItemVarName7 is 356 against ItemVar7 at 306, and the
    ''' HistVar and RecipVar bands keep the same gap.
    ''' </summary>
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName1)")> ItemVarName1 = 350
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName2)")> ItemVarName2 = 351
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName3)")> ItemVarName3 = 352
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName4)")> ItemVarName4 = 353
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName5)")> ItemVarName5 = 354
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName6)")> ItemVarName6 = 355
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName7)")> ItemVarName7 = 356
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName8)")> ItemVarName8 = 357
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName9)")> ItemVarName9 = 358
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName10)")> ItemVarName10 = 359
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName11)")> ItemVarName11 = 360
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName12)")> ItemVarName12 = 361
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName13)")> ItemVarName13 = 362
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName14)")> ItemVarName14 = 363
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName15)")> ItemVarName15 = 364
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName16)")> ItemVarName16 = 365
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName17)")> ItemVarName17 = 366
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName18)")> ItemVarName18 = 367
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName19)")> ItemVarName19 = 368
    <Obsolete> <LabelTemplateKeyAttribute("(ItemVarName20)")> ItemVarName20 = 369


    ''' <summary>
    ''' The history and recipient bands hold ten numbered members each, against twenty in the item
    ''' bands, so HistVar10 at 409 ends this band.
    ''' </summary>
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue1)")> HistVar1 = 400
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue2)")> HistVar2 = 401
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue3)")> HistVar3 = 402
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue4)")> HistVar4 = 403
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue5)")> HistVar5 = 404
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue6)")> HistVar6 = 405
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue7)")> HistVar7 = 406
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue8)")> HistVar8 = 407
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue9)")> HistVar9 = 408
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarValue10)")> HistVar10 = 409

    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName1)")> HistVarName1 = 450
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName2)")> HistVarName2 = 451
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName3)")> HistVarName3 = 452
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName4)")> HistVarName4 = 453
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName5)")> HistVarName5 = 454
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName6)")> HistVarName6 = 455
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName7)")> HistVarName7 = 456
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName8)")> HistVarName8 = 457
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName9)")> HistVarName9 = 458
    <Obsolete> <LabelTemplateKeyAttribute("(HistVarName10)")> HistVarName10 = 459

    ''' <summary>
    ''' The numbered recipient keys have no owner or current forms; those exist only as the series
    ''' keys 606 and 607.
    ''' </summary>
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue1)")> RecipVar1 = 500
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue2)")> RecipVar2 = 501
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue3)")> RecipVar3 = 502
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue4)")> RecipVar4 = 503
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue5)")> RecipVar5 = 504
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue6)")> RecipVar6 = 505
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue7)")> RecipVar7 = 506
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue8)")> RecipVar8 = 507
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue9)")> RecipVar9 = 508
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarValue10)")> RecipVar10 = 509

    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName1)")> RecipVarName1 = 550
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName2)")> RecipVarName2 = 551
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName3)")> RecipVarName3 = 552
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName4)")> RecipVarName4 = 553
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName5)")> RecipVarName5 = 554
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName6)")> RecipVarName6 = 555
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName7)")> RecipVarName7 = 556
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName8)")> RecipVarName8 = 557
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName9)")> RecipVarName9 = 558
    <Obsolete> <LabelTemplateKeyAttribute("(RecipVarName10)")> RecipVarName10 = 559

    ''' <summary>
    ''' The tag is left open with no closing parenthesis, so "(ItemVarValue" is the leading part of
    ''' every numbered tag from "(ItemVarValue1)" to "(ItemVarValue20)".
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemVarValue", "Asset.ItemVar{0}.Value")> ItemVar = 600
    ''' <summary>
    ''' Name paths start with "Elvetix." while value paths start with "Asset.".
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemVarName", "Elvetix.ItemVar{0}.Name")> ItemVarName = 601
    ''' <summary>
    ''' The path segment is "HistoryVar" while the tag keeps the short form "HistVarValue".
    ''' </summary>
    <LabelTemplateKeyAttribute("(HistVarValue", "Asset.HistoryVar{0}.Value")> HistVar = 602
    <LabelTemplateKeyAttribute("(HistVarName", "Elvetix.HistoryVar{0}.Name")> HistVarName = 603
    ''' <summary>
    ''' Unlike the item and history series, the recipient paths end at "RecipVar{0}" with no
    ''' ".Value" segment; the destination, owner and current series differ only in the middle
    ''' segment.
    ''' </summary>
    <LabelTemplateKeyAttribute("(RecipVarValue", "Asset.Destination.RecipVar{0}")> DestinationRecipVar = 604
    <LabelTemplateKeyAttribute("(RecipVarName", "Elvetix.RecipVar{0}.Name")> RecipVarName = 605

    ''' <summary>
    ''' No name series exists for the owner and current recipient values; RecipVarName at 605 is the
    ''' only recipient name series.
    ''' </summary>
    <LabelTemplateKeyAttribute("(OwnerRecipVarValue", "Asset.Owner.RecipVar{0}")> OwnerRecipVar = 606
    <LabelTemplateKeyAttribute("(CurrentRecipVarValue", "Asset.Current.RecipVar{0}")> CurrentRecipVar = 607

    ''' <summary>
    ''' These continue the 600 band, but as single fields with no {0} slot; CurrentFullName supplies
    ''' the Fullname path that the current members at 104, 122, 123 and 130 do not have.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemValue) CurrentFullName", "Asset.Current.Fullname")> CurrentFullName = 608
    <LabelTemplateKeyAttribute("(ItemValue) ManifestId", "Asset.ManifestId")> ManifestId = 609

    ''' <summary>
    ''' The tag has no parenthesised prefix.
    ''' </summary>
    <LabelTemplateKeyAttribute("AssetHistoryId", "Asset.HistoryId")> AssetHistoryId = 999

    'Kiosk Related
    <LabelTemplateKeyAttribute("KioskPrintQueueId", "KioskPrintQueueId")> KioskPrintQueueId = 1000

    ''' <summary>
    ''' Other names for the members above: the numbered ranges LabelField reads (ItemVar00 is
    ''' ItemVar1, HistVar01 is HistVar1, DestinationRecipVar00 is RecipVar1), and the names the
    ''' designer (GalnoRel) groups its field menu by, each taking a key of the same role. Each
    ''' repeats its member's attribute, since a shared value may be named by either.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemVarValue1)")> ItemVar00 = ItemVar1
    ''' <summary>
    ''' Like ItemVar00, this counts from zero, so suffix 00 lands on number 1: ItemVarName00 =
    ''' ItemVarName1 = 350. None of these aliases is marked Obsolete, so naming them raises no
    ''' warning.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemVarName1)")> ItemVarName00 = ItemVarName1
    ''' <summary>
    ''' The history aliases count from one: HistVar01 is HistVar1, value 400, with no shift between
    ''' suffix and number.
    ''' </summary>
    <LabelTemplateKeyAttribute("(HistVarValue1)")> HistVar01 = HistVar1
    <LabelTemplateKeyAttribute("(HistVarName1)")> HistVarName01 = HistVarName1
    <LabelTemplateKeyAttribute("(RecipVarValue1)")> DestinationRecipVar00 = RecipVar1
    ''' <summary>
    ''' With a zero-based suffix the tenth recipient is 09: DestinationRecipVar09 = RecipVar10 = 500
    ''' + 10 − 1 = 509. The recipient bands get aliases only for their first and last numbers.
    ''' </summary>
    <LabelTemplateKeyAttribute("(RecipVarValue10)")> DestinationRecipVar09 = RecipVar10
    <LabelTemplateKeyAttribute("(RecipVarName1)")> DestinationRecipVarName00 = RecipVarName1
    <LabelTemplateKeyAttribute("(RecipVarName10)")> DestinationRecipVarName09 = RecipVarName10

    ''' <summary>
    ''' Enum.GetName and ToString return just one of the names that share a value, and .NET does not
    ''' define which, so the value alone cannot tell which member was meant; the identical
    ''' attributes give the same tag and path either way.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemImageValue) Snapshot", "Asset.Snapshot")> CustomerSnapshot = Image_Snapshot
    <LabelTemplateKeyAttribute("(ItemImageValue) Signature", "Asset.Signature")> CustomerSignature = Image_Signature
    ''' <summary>
    ''' ItemVariables through CurrentRecipVars mirror the series keys 600–607 one for one, each
    ''' copying its target's tag and path exactly.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemVarValue", "Asset.ItemVar{0}.Value")> ItemVariables = ItemVar
    <LabelTemplateKeyAttribute("(ItemVarName", "Elvetix.ItemVar{0}.Name")> ItemVariableNames = ItemVarName
    <LabelTemplateKeyAttribute("(HistVarValue", "Asset.HistoryVar{0}.Value")> HistVariables = HistVar
    <LabelTemplateKeyAttribute("(HistVarName", "Elvetix.HistoryVar{0}.Name")> HistVariableNames = HistVarName
    <LabelTemplateKeyAttribute("(RecipVarValue", "Asset.Destination.RecipVar{0}")> DestRecipVars = DestinationRecipVar
    <LabelTemplateKeyAttribute("(RecipVarName", "Elvetix.RecipVar{0}.Name")> RecipVariableNames = RecipVarName
    <LabelTemplateKeyAttribute("(OwnerRecipVarValue", "Asset.Owner.RecipVar{0}")> OwnerRecipVars = OwnerRecipVar
    <LabelTemplateKeyAttribute("(CurrentRecipVarValue", "Asset.Current.RecipVar{0}")> CurrentRecipVars = CurrentRecipVar

    ' A new barcode's field.
    <LabelTemplateKeyAttribute("(ItemValue) ItemID", "Asset.Id")> Address = AssetId
    ' The recipient's name and title.
    <LabelTemplateKeyAttribute("(RecipientValue) Name", "Asset.Destination.Fullname")> FullName = RecipientName
    ''' <summary>
    ''' All four take RecipientName (111) and repeat its attribute, so each leads to the whole
    ''' "Asset.Destination.Fullname" path rather than to one part of the name.
    ''' </summary>
    <LabelTemplateKeyAttribute("(RecipientValue) Name", "Asset.Destination.Fullname")> FirstName = RecipientName
    <LabelTemplateKeyAttribute("(RecipientValue) Name", "Asset.Destination.Fullname")> MiddleName = RecipientName
    <LabelTemplateKeyAttribute("(RecipientValue) Name", "Asset.Destination.Fullname")> LastName = RecipientName
    <LabelTemplateKeyAttribute("(RecipientValue) Name", "Asset.Destination.Fullname")> Suffix = RecipientName
    ''' <summary>
    ''' Both take RecipientEmpId (116) and its "Asset.Destination.Id" path.
    ''' </summary>
    <LabelTemplateKeyAttribute("(RecipientValue) EmpID", "Asset.Destination.Id")> TitleAbbrv = RecipientEmpId
    <LabelTemplateKeyAttribute("(RecipientValue) EmpID", "Asset.Destination.Id")> TitleDesc = RecipientEmpId
    ' The current holder.
    <LabelTemplateKeyAttribute("(ItemValue) CurrentID", "Asset.Current.Id")> Company_Code = CurrentId
    ''' <summary>
    ''' Company_Name is 608, the full name, while Department_Code takes the first name (123) and
    ''' Department_Name the last name (122).
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemValue) CurrentFullName", "Asset.Current.Fullname")> Company_Name = CurrentFullName
    <LabelTemplateKeyAttribute("(ItemValue) CurrentFirstName", "Asset.Current.FirstName")> Department_Code = CurrentFirstName
    <LabelTemplateKeyAttribute("(ItemValue) CurrentLastName", "Asset.Current.LastName")> Department_Name = CurrentLastName
    ''' <summary>
    ''' Takes 130 and the "Asset.Current.EmailAddress" path.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemValue) CurrentEmailAddress", "Asset.Current.EmailAddress")> Location = CurrentEmailAddress
    ' The destination.
    <LabelTemplateKeyAttribute("(ItemValue) DestinationID", "Asset.Destination.Id")> Dest_Address1 = DestinationId
    ''' <summary>
    ''' Dest_Address2 is 132, the email key; below it the department name takes the last name (125)
    ''' and the company name the first name (126).
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemValue) DestinationEmailAddress", "Asset.Destination.EmailAddress")> Dest_Address2 = DestinationEmailAddress
    <LabelTemplateKeyAttribute("(ItemValue) DestinationLastName", "Asset.Destination.LastName")> DestDepartmentName = DestinationLastName
    <LabelTemplateKeyAttribute("(ItemValue) DestinationFirstName", "Asset.Destination.FirstName")> DestCompanyName = DestinationFirstName
    ''' <summary>
    ''' Takes 105, the "(ItemValue)" destination name, not RecipientName at 111, although both lead
    ''' to the same path.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemValue) DestinationName", "Asset.Destination.Fullname")> Dest_Location = DestinationName
    ' The owner.
    <LabelTemplateKeyAttribute("(ItemValue) OwnerID", "Asset.Owner.Id")> Owner_Address1 = OwnerId
    ''' <summary>
    ''' The owner members keep the destination layout value for value: 107, 131, last name 120,
    ''' first name 121, and full name 108 for OwnerLocation.
    ''' </summary>
    <LabelTemplateKeyAttribute("(ItemValue) OwnerEmailAddress", "Asset.Owner.EmailAddress")> Owner_Address2 = OwnerEmailAddress
    <LabelTemplateKeyAttribute("(ItemValue) OwnerLastName", "Asset.Owner.LastName")> OwnerDepartmentName = OwnerLastName
    <LabelTemplateKeyAttribute("(ItemValue) OwnerFirstName", "Asset.Owner.FirstName")> OwnerCompanyName = OwnerFirstName
    <LabelTemplateKeyAttribute("(ItemValue) OwnerName", "Asset.Owner.Fullname")> OwnerLocation = OwnerName
End Enum
