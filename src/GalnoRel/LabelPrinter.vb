' Loads a label into a single module-wide IntraSilentDesigner and prints it with field values
' built from asset or recipient records. GetLabel turns a label id into an IntraLabel through a
' byte cache, and each LoadLabel overload replaces the designer, loads the label and shows it.
' PrintLabel then reads the loaded label from that designer together with the module's
' PrintMethod, NumCopies and PrinterName, so a label must be loaded before any print.
' GetAssetLabelValues and GetRecipientLabelValues produce the dictionaries that PrintLabel
' expects, and Close disposes the designer.
Imports Elvetix.Core.Vars
Imports Elvetix.Contracts.Data.Asset
Imports Elvetix.Contracts.Data.Recipient
Imports Elvetix.Labels
Imports Elvetix.Contracts.Data.Labels
Imports System.Runtime.CompilerServices
Imports Elvetix.Contracts.Data
Imports ElriNor.Core

Public Module LabelPrinter

    Public Property PrintMethod As LabelPrintMethod = LabelPrintMethod.DefaultWinDriver
    Public Property NumCopies As Integer
    Public Property PrinterName As String

    Private _Designer As IntraSilentDesigner
    ''' <summary>
    ''' Keyed by label id and holding raw label bytes rather than parsed labels, so every cache hit
    ''' is parsed again by LoadLabel.
    ''' </summary>
    Private _hshLabelCache As New Dictionary(Of Integer, Byte())

    Private ReadOnly EPSON_CUT_COMMAND As String = ChrW(27).ToString() & "@" & ChrW(29).ToString() & "V" & ChrW(1)

    Public Sub ClearLabels()
        If _hshLabelCache IsNot Nothing Then _hshLabelCache.Clear()
    End Sub

    Private Function GetLabel(ByVal labelId As Integer?) As IntraLabel

        ' A Nothing id or an id of 0 or below returns Nothing without touching the cache or the
        ' server.
        If labelId.HasValue AndAlso labelId.Value > 0 Then
            If _hshLabelCache.ContainsKey(labelId.Value) Then
                Return IntraLabelBuilder.LoadLabel(_hshLabelCache.Item(labelId.Value)).Label
            Else
                ' On a cache miss the record is fetched once and its bytes are kept until
                ' ClearLabels is called.
                Dim lblRec = ZenneRixData.GetLabel(labelId.Value)
                _hshLabelCache.Add(labelId.Value, lblRec.Data)
                Return IntraLabelBuilder.LoadLabel(lblRec.Data).Label
            End If
        Else
            Return Nothing
        End If

    End Function


    ''' <summary>
    ''' Disposes any previous designer before creating a new one, so at most one designer exists at
    ''' a time.
    ''' </summary>
    Private Sub Preload()
        If _Designer IsNot Nothing Then
            _Designer.Dispose()
            _Designer = Nothing
        End If
        _Designer = New IntraSilentDesigner()
    End Sub

    Public Function LoadRecipientLabel() As Boolean
        ' If the client settings hold no usable recipient label id, GetLabel returns Nothing and
        ' LoadLabel reports False.
        Dim lblLabel = GetLabel(ZenneRixData.GetClientSettings().Misc.RecipientLabelId)
        Return LoadLabel(lblLabel)
    End Function

    Public Function LoadLabel(ByVal labelId As Integer) As Boolean
        Dim lblLabel = GetLabel(labelId)
        If lblLabel Is Nothing Then Return False
        Return LoadLabel(lblLabel)
    End Function

    Public Function LoadLabel(ByVal label As IntraLabel) As Boolean

        If label Is Nothing Then Return False
        ' Order matters: the designer is replaced, then given the label, then shown; PrintLabel
        ' later reads LoadedLabel from this instance.
        Preload()
        _Designer.LoadLabel(label)
        _Designer.Show()

        Return True
    End Function

    Public Sub PrintLabel(ByVal templateValues As Dictionary(Of LabelField, Object))

        Const PRINT_NAME As String = "Intra Label"

        ' The ZPL and EPL branches build printer code themselves and pass NumCopies to neither
        ' converter, while the default branch hands NumCopies and PrinterName to the designer.
        Select Case PrintMethod

            Case LabelPrintMethod.ZebraProgPrint

                Dim settings As New Printing.PrinterSettings
                settings.PrinterName = PrinterName
                ' A PrinterSettings object aimed at PrinterName supplies the printer's horizontal
                ' resolution, which the converter receives together with the template values.
                Dim zplCode = ZplLabelConverter.Create(_Designer.LoadedLabel, settings.DefaultPageSettings.PrinterResolution.X, templateValues, New ZenneRixDesktopLabelDataLoader())
                ' The generated text is passed by printer name to RawPrinterHelper rather than
                ' printed through the designer.
                TalriTia.Windows.Printing.RawPrinterHelper.SendStringToPrinter(PRINT_NAME, PrinterName, zplCode)

            Case LabelPrintMethod.ProgrammaticEplPrint

                Dim settings As New Printing.PrinterSettings()
                settings.PrinterName = PrinterName
                Dim eplCode = EplLabelConverter.Create(_Designer.LoadedLabel, settings.DefaultPageSettings.PrinterResolution.X, templateValues, New ZenneRixDesktopLabelDataLoader())
                TalriTia.Windows.Printing.RawPrinterHelper.SendStringToPrinter(PRINT_NAME, PrinterName, eplCode)

            Case Else

                _Designer.NumCopies = NumCopies
                _Designer.PrinterName = PrinterName
                _Designer.PrintLabel(templateValues, New ZenneRixDesktopLabelDataLoader())

        End Select

    End Sub

    ''' <summary>
    ''' Clears the field after disposing, so a second call does nothing.
    ''' </summary>
    Public Sub Close()
        If _Designer IsNot Nothing Then
            _Designer.Dispose()
            _Designer = Nothing
        End If
    End Sub


    Public Function GetAssetLabelValues(asset As AssetRecord, index As Integer, count As Integer) As Dictionary(Of LabelField, Object)

        Dim assetInput As New AssetLabelInput
        assetInput.Asset = asset
        assetInput.AssetIndex = index
        assetInput.TotalNumAssets = count

        ' Current, owner and destination recipients are each looked up by the asset's own ids
        ' before the values are built.
        assetInput.Current = ZenneRixData.GetRecipientRecord(asset.CurrentID)

        assetInput.Owner = ZenneRixData.GetRecipientRecord(asset.OwnerID)

        assetInput.Destination = ZenneRixData.GetRecipientRecord(asset.DestinationID)
        ' The profile name is passed as a function, so the builder reads it through the lambda
        ' instead of receiving a fixed string.
        Return New LabelValuesBuilder(ZenneRixData.GetItemVars(), ZenneRixData.GetHistoryVars(), ZenneRixData.GetRecipVars(), Function() ZenneRixData.ProfileName).GetAssetTemplateValues(assetInput)
    End Function

    Public Function GetRecipientLabelValues(recipient As RecipientRecord) As Dictionary(Of LabelField, Object)
        Return New LabelValuesBuilder(ZenneRixData.GetItemVars(), ZenneRixData.GetHistoryVars(), ZenneRixData.GetRecipVars(), Function() ZenneRixData.ProfileName).GetRecipientTemplateValues(recipient)
    End Function

    ''' <summary>
    ''' Passed to the converters and the designer when printing so they can fetch asset photos and
    ''' signatures.
    ''' </summary>
    Public Class ZenneRixDesktopLabelDataLoader
        Implements ILabelDataLoader

        Public Function GetAssetPhoto(photoId As String) As Drawing.Image Implements ILabelDataLoader.GetAssetPhoto
            Dim ftResult = Elvetix.Desktop.WebClient.Legacy.Clients.ElvetixDesktopServiceWebClient.Instance.DownloadFile(photoId, Nothing)

            If ftResult IsNot Nothing Then
                ' The download content is cast to MemoryStream and rewound to the start, so the
                ' image is read from its first byte.
                Dim memstrm = CType(ftResult.FileContent, IO.MemoryStream)
                memstrm.Seek(0, IO.SeekOrigin.Begin)
                Return Drawing.Image.FromStream(memstrm)
            Else
                Return Nothing
            End If
        End Function

        Public Function GetAssetSignature(sigId As String) As Drawing.Image Implements ILabelDataLoader.GetAssetSignature
            Return ZenneRixData.GetSignature(sigId)
        End Function

    End Class

End Module
