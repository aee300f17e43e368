' Bindable list of asset records, adding no members to BindingList.
Imports System.ComponentModel
Imports Elvetix.Contracts.Data.Asset

Public Class SubmittedAssetHistoryCollection
  Inherits BindingList(Of AssetRecord)


End Class
