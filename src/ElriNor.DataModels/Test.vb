' Bindable list of Asset items, adding no members to BindingList.
Imports System.ComponentModel
Public Class Test
  Inherits BindingList(Of Asset)


End Class
