Imports Elvetix.Core
Imports Elvetix.Core.Win.UI
Imports ElriNor.DataModels
Imports Elvetix.Contracts.Data.Asset
Imports ElriNor.Core
Imports Elvetix.Core.Win.UI.IntraLayoutManager

Public Module ScreenLayoutHelper

    ''' <summary>
    ''' Gets the active screen layout ID for the Current Asset Manifest mode.
    ''' </summary>
    Public Function GetActiveScreenLayoutId() As Integer?
        ' The settings are keyed by the current mode, and DefaultScreenLayout may be Nothing.
        Dim screenSettings As Elvetix.Core.Configuration.Settings.IClientPerScreenSettings = ZenneRixData.GetClientSettingsPerScreen(AssetManifest.Current.Mode)
        Return screenSettings.DefaultScreenLayout
    End Function

    ''' <summary>
    ''' Capture runs with DockLayout turned off, and each default then gets its own dock layout from
    ''' the shared resources.
    ''' </summary>
    Public Sub CaptureDefaultLayouts()
        Dim settings = IntraLayoutManager.GetAllCaptureSettings()
        settings.DockLayout = False
        Dim allLayout = IntraLayoutManager.CaptureLayout(settings)

        ' Both are built from the capture before the Sort-specific changes below are made to
        ' allLayout.
        Dim receiveLayout = New IntraLayout(allLayout)
        Dim toDoLayout = New IntraLayout(allLayout)

        allLayout.DockLayout = SharedResourceHelper.DockLayouts.DefaultSortDockLayout
        ' Sort default: Splitter1 at half, absolute position cleared, expanded.
        With allLayout.Splitters(SplitterControlID.Splitter1)
            .SplitterPositionPortion = 0.5
            .SplitterPositionAbsolute = Nothing
            .Collapsed = False
        End With
        IntraLayoutManager.DefaultSortLayout = allLayout

        receiveLayout.DockLayout = SharedResourceHelper.DockLayouts.DefaultReceiveVerifyDockLayout
        ' The Receive default has no Splitter1 and no DisposalGrid entry.
        receiveLayout.Splitters.Remove(SplitterControlID.Splitter1)
        receiveLayout.Grids.Remove(GridID.DisposalGrid)
        IntraLayoutManager.DefaultReceiveLayout = receiveLayout

        toDoLayout.DockLayout = SharedResourceHelper.DockLayouts.DefaultToDoDockLayout
        With toDoLayout.Splitters(SplitterControlID.Splitter1)
            .SplitterPositionPortion = 0.5
            .SplitterPositionAbsolute = Nothing
            .Collapsed = True
        End With
        IntraLayoutManager.DefaultToDoLayout = toDoLayout

    End Sub

    ''' <summary>
    ''' Any type other than the three handled ones throws NotSupportedException.
    ''' </summary>
    Public Function GetDefaultLayout(ByVal type As LayoutType) As IntraLayout
        Dim layout As IntraLayout = Nothing

        Select Case type
            Case LayoutType.Receive
                layout = IntraLayoutManager.DefaultReceiveLayout
            Case LayoutType.Sort
                layout = IntraLayoutManager.DefaultSortLayout
            Case LayoutType.ToDo
                layout = IntraLayoutManager.DefaultToDoLayout
            Case Else
                Throw New NotSupportedException("This screen is not supported: " & type.ToString())
        End Select

        Return layout
    End Function

    ''' <summary>
    ''' The fallback default is for the current mode, so a mode that ConvertToLayoutType does not
    ''' handle throws ArgumentException here.
    ''' </summary>
    Public Function GetActiveBaseLayout(ByRef bIsDefault As Boolean) As Win.UI.ElvetixLayoutManager.ElvetixLayout
        bIsDefault = False

        Dim iScreenLayoutID = GetActiveScreenLayoutId()
        Dim layout As IntraLayout = Nothing

        'set up the layout
        If iScreenLayoutID Is Nothing OrElse ZenneRixData.DoesScreenLayoutExist(iScreenLayoutID.Value) = False Then
            layout = GetDefaultLayout(ConvertToLayoutType(AssetManifest.Current.Mode))
            bIsDefault = True
        Else
            layout = ZenneRixData.GetScreenLayout(iScreenLayoutID.Value)
        End If

        Return layout
    End Function

    Public Function GetBaseLayoutWithDefault(ByVal type As LayoutType, Optional ByRef bIsDefaultLayout As Boolean = False) As Win.UI.ElvetixLayoutManager.ElvetixLayout
        bIsDefaultLayout = False

        Dim layout As IntraLayout = GetActiveBaseLayout(bIsDefaultLayout)

        ' When the default was used, type is ignored and the current mode's default is returned
        ' without a merge.
        If (bIsDefaultLayout = True) Then
            Return layout
        End If

        ' Only a saved layout reaches this line, and the default for type is merged into it.
        layout.Merge(GetDefaultLayout(type))

        Return layout
    End Function


    Public Function GetActiveBaseLayoutWithDefault(Optional ByRef bIsInitialDefaultLayoutLoaded As Boolean = False) As Win.UI.ElvetixLayoutManager.ElvetixLayout
        Return GetBaseLayoutWithDefault(ConvertToLayoutType(AssetManifest.Current.Mode), bIsInitialDefaultLayoutLoaded)
    End Function

    ''' <summary>
    ''' Uses the same test as GetActiveBaseLayout but loads no layout.
    ''' </summary>
    Public Function IsActiveLayoutDefault() As Boolean
        Dim iScreenLayoutID = GetActiveScreenLayoutId()

        'set up the layout
        If iScreenLayoutID Is Nothing OrElse ZenneRixData.DoesScreenLayoutExist(iScreenLayoutID.Value) = False Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Gets the current base layout as specified in the global client settings, defaulting to the pre-set default layout for the given screen ID.
    ''' </summary>
    Public Function GetBaseLayout(ByVal type As LayoutType) As Win.UI.ElvetixLayoutManager.ElvetixLayout
        ' Passes a throwaway Boolean, so the default flag is discarded.
        Return GetBaseLayout(type, Nothing)
    End Function

    ''' <summary>
    ''' Gets the current base layout as specified in the global client settings, defaulting to the pre-set default layout for the given screen ID.
    ''' </summary>
    Public Function GetBaseLayout(ByVal type As LayoutType, ByRef bIsDefaultLayout As Boolean) As Win.UI.ElvetixLayoutManager.ElvetixLayout
        ' Unlike GetActiveBaseLayout, this does not check that the layout exists and does not
        ' merge in the default; it falls back when no ID is set or GetScreenLayout returns
        ' Nothing. For any other type it returns Nothing and leaves the flag False.
        bIsDefaultLayout = False

        Dim layout As IntraLayout = Nothing

        'set up the layout
        Select Case type
            Case LayoutType.Receive
                Dim iScreenLayoutID = ZenneRixData.GetClientSettings().Receive.DefaultScreenLayout
                If iScreenLayoutID.HasValue() Then layout = ZenneRixData.GetScreenLayout(iScreenLayoutID.Value)
                If layout Is Nothing Then
                    layout = IntraLayoutManager.DefaultReceiveLayout
                    bIsDefaultLayout = True
                End If

            Case LayoutType.Sort
                Dim iScreenLayoutID = ZenneRixData.GetClientSettings().Sort.DefaultScreenLayout
                If iScreenLayoutID.HasValue() Then layout = ZenneRixData.GetScreenLayout(iScreenLayoutID.Value)
                If layout Is Nothing Then
                    layout = IntraLayoutManager.DefaultSortLayout
                    bIsDefaultLayout = True
                End If

            Case LayoutType.ToDo
                Dim iScreenLayoutID = ZenneRixData.GetClientSettings().ToDo.DefaultScreenLayout
                If iScreenLayoutID.HasValue() Then layout = ZenneRixData.GetScreenLayout(iScreenLayoutID.Value)
                If layout Is Nothing Then
                    layout = IntraLayoutManager.DefaultToDoLayout
                    bIsDefaultLayout = True
                End If

        End Select

        Return layout
    End Function

    ''' <summary>
    ''' Loads the active layout associated with the current Asset Manifest mode and applies it to this current screen.
    ''' </summary>
    Public Sub ResetLayout(Optional ByRef bIsInitialDefaultLayoutLoaded As Boolean = False)

        ' The flag reports whether the built-in default was used; a Nothing layout leaves the
        ' screen unchanged.
        Dim layout = GetActiveBaseLayoutWithDefault(bIsInitialDefaultLayoutLoaded)

        If layout IsNot Nothing Then
            IntraLayoutManager.ApplyLayout(layout)
        End If

    End Sub

    Public Function ConvertToLayoutType(ByVal mode As DesktopClientProcessType) As LayoutType
        Dim type As LayoutType

        Select Case mode
            Case DesktopClientProcessType.ReceiveVerify
                type = LayoutType.Receive
            Case DesktopClientProcessType.Sort
                type = LayoutType.Sort
            Case DesktopClientProcessType.ToDo
                type = LayoutType.ToDo
            Case Else
                Throw New ArgumentException("The specified mode is invalid: " & mode.ToString(), "mode")
        End Select

        Return type
    End Function

End Module
