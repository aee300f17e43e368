' An Infragistics grid condition that matches a value only when no recipient with that text exists
' locally.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Public Class DuplicateRecipientCondition
       Implements ICondition

       Private _profileId As Integer

       Public Property ProfileId As Integer
           Get
               Return _profileId
           End Get
           Set(value As Integer)
               _profileId = value
           End Set
       End Property

       Public Function Matches(ByVal value As Object, ByVal contextProvider As Infragistics.Win.IConditionContextProvider) As Boolean Implements ICondition.Matches
           ' The local lookup is negated, so a new recipient passes and one already stored fails;
           ' the context provider is ignored.
           Return Not ElriNor.Core.ZenneRixData.DoesRecipientExistLocal(CStr(value))
       End Function

       Public Event PropertyChanged As EventHandler Implements ICondition.PropertyChanged

       Public Function Clone() As Object Implements ICloneable.Clone
           ' Copies carry only ProfileId, not PropertyChanged subscribers.
           Return New DuplicateRecipientCondition With {.ProfileId = ProfileId}
       End Function

   End Class
