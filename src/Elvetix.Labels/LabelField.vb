' Turns label template keys, given as enum values, numeric strings or attribute text, into
' LabelField instances, and renders them back to text. Parsing goes through
' GetTemplateKeyFromText, which reads the LabelTemplateKeyAttribute placed on each enum member.
' Any key it cannot resolve is kept as raw text through the private string constructor. The Field
' setter folds numbered variable members into one base member plus a VarId. ToString and
' ToStringKeyV2 rebuild text from that pair using the attribute's TextKey or V2Key format, and
' hashing rests on ToString.
Imports Elvetix.Core
Imports TalriTia.Core

Public Class LabelField
    Inherits Core.Vars.ElvetixField(Of LabelTemplateKey)


    Sub New(key As LabelTemplateKey)
        MyBase.New(key)
    End Sub

    Sub New(key As LabelTemplateKey, varId As Integer)
        MyBase.New(key, varId)
    End Sub

    ''' <summary>
    ''' Keeps an unrecognised key as plain text; only GetLabelFieldFromKey reaches it.
    ''' </summary>
    Private Sub New(textKey As String)
        MyBase.New(textKey)
    End Sub


    Public Shared Function GetLabelFieldFromKey(key As String) As LabelField
        ' Never throws: an empty, unknown or failing key falls back to a text-only field instead
        ' of returning Nothing.
        Try
            Dim templateKey As LabelTemplateKey = GetTemplateKeyFromText(key)

            If templateKey = LabelTemplateKey.None Then
                Return New LabelField(key)
            End If
            Return New LabelField(templateKey)
        Catch ex As Exception
            Return New LabelField(key)
        End Try
    End Function

    Friend Shared Function GetLabelFieldFromKeyV2(keyV2 As String) As LabelField
        If String.IsNullOrEmpty(keyV2) Then
            Return Nothing
        Else
            keyV2 = keyV2.Trim()
        End If

    End Function

    Private Shared Function GetTemplateKeyFromText(key As String) As LabelTemplateKey
        If String.IsNullOrEmpty(key) Then
            Return LabelTemplateKey.None
        Else
            key = key.Trim()
        End If

        Dim tempKeyId = 0
        ' A numeric key resolves only if it equals a defined enum value, so a number outside the
        ' enum gives None rather than an undefined member.
        If Int32.TryParse(key, tempKeyId) Then
            If [Enum].IsDefined(GetType(LabelTemplateKey), tempKeyId) Then
                Return CType([Enum].Parse(GetType(LabelTemplateKey), key), LabelTemplateKey)
            Else
                Return LabelTemplateKey.None
            End If
        Else
            Dim values = [Enum].GetValues(GetType(LabelTemplateKey))
            For Each item As LabelTemplateKey In values
                Dim itemATT = GetTextTemplateKey(item)
                If Not itemATT Is Nothing Then
                    ' Matches the attribute TextKey ignoring case, either as written or with its
                    ' spaces removed, so a TextKey of "Ship To" also accepts "shipto"; the input
                    ' is only trimmed, not stripped of inner spaces.
                    If itemATT.Equals(key, StringComparison.OrdinalIgnoreCase) OrElse itemATT.Replace(" ", "").Equals(key, StringComparison.OrdinalIgnoreCase) Then
                        Return item
                    End If
                End If
            Next

            Return LabelTemplateKey.None
        End If

    End Function


    Public Overrides Property Field As LabelTemplateKey
        Get
            Return MyBase.Field
        End Get
        Set
            ' Numbered members are stored as their base member plus a one-based VarId: ItemVar00
            ' gives VarId 1, and a value five above ItemVar00 gives VarId 6. The Hist ranges start
            ' at 01, so HistVar01 also gives VarId 1.
            If (LabelTemplateKey.ItemVar00 <= Value AndAlso Value <= LabelTemplateKey.ItemVar20) Then
                MyBase.Field = LabelTemplateKey.ItemVar
                MyBase.VarId = Value - LabelTemplateKey.ItemVar00 + 1
            ElseIf (LabelTemplateKey.ItemVarName00 <= Value AndAlso Value <= LabelTemplateKey.ItemVarName20) Then
                MyBase.Field = LabelTemplateKey.ItemVarName
                MyBase.VarId = Value - LabelTemplateKey.ItemVarName00 + 1
            ElseIf (LabelTemplateKey.HistVar01 <= Value AndAlso Value <= LabelTemplateKey.HistVar10) Then
                MyBase.Field = LabelTemplateKey.HistVar
                MyBase.VarId = Value - LabelTemplateKey.HistVar01 + 1
            ElseIf (LabelTemplateKey.HistVarName01 <= Value AndAlso Value <= LabelTemplateKey.HistVarName10) Then
                MyBase.Field = LabelTemplateKey.HistVarName
                MyBase.VarId = Value - LabelTemplateKey.HistVarName01 + 1
            ElseIf (LabelTemplateKey.DestinationRecipVar00 <= Value AndAlso Value <= LabelTemplateKey.DestinationRecipVar09) Then
                MyBase.Field = LabelTemplateKey.DestinationRecipVar
                MyBase.VarId = Value - LabelTemplateKey.DestinationRecipVar00 + 1
            ElseIf (LabelTemplateKey.DestinationRecipVarName00 <= Value AndAlso Value <= LabelTemplateKey.DestinationRecipVarName09) Then
                ' The destination name range folds into RecipVarName, not into a
                ' destination-prefixed member.
                MyBase.Field = LabelTemplateKey.RecipVarName
                MyBase.VarId = Value - LabelTemplateKey.DestinationRecipVarName00 + 1
            Else
                MyBase.Field = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the TextKey of the first LabelTemplateKeyAttribute on the member, or Nothing when
    ''' the member carries none.
    ''' </summary>
    Private Shared Function GetTextTemplateKey(key As LabelTemplateKey) As String
        Dim attr = EnumEx.GetAttribute(Of LabelTemplateKeyAttribute)(key)
        If Not attr Is Nothing AndAlso attr.Length > 0 Then
            Return attr(0).TextKey
        End If

        Return Nothing
    End Function

    Public Overrides Function ToString() As String
        Dim nameText = GetTextTemplateKey(Me.Field)
        ' Appends the VarId and a closing parenthesis: a TextKey T with VarId 3 yields T followed
        ' by "3)".
        If MyBase.VarId.HasValue Then
            nameText = nameText & MyBase.VarId.Value.ToString() & ")"
        End If

        Return nameText
    End Function

    Public Function ToStringKeyV2() As String
        Dim nameText = Me.Field.ToString()

        Dim attrs = EnumEx.GetAttribute(Of LabelTemplateKeyAttribute)(Me.Field)
        ' Members without the attribute fall back to their enum name.
        If attrs Is Nothing OrElse attrs.Length = 0 Then
            Return nameText
        End If
        Dim attr = attrs(0)
        ' V2Key is a format string whose {0} receives the VarId, so "Var{0}" with VarId 2 gives
        ' "Var2".
        If MyBase.VarId.HasValue AndAlso attr.V2Key IsNot Nothing Then
            nameText = String.Format(attr.V2Key, MyBase.VarId.Value)
        Else
            nameText = attr.V2Key
        End If

        Return nameText
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Fields with equal text and VarId hash equally, since the hash comes from ToString.
        Return ToString().GetHashCode()
    End Function

End Class

''' <summary>
''' Attached to LabelTemplateKey members: TextKey is the text matched during parsing and written by
''' ToString, and V2Key is the format used by ToStringKeyV2.
''' </summary>
Public Class LabelTemplateKeyAttribute
    Inherits Attribute

    Private _TextKey As String
    Private _V2Key As String

    Sub New(textKey As String)
        Me.TextKey = textKey
        Me.V2Key = V2Key
    End Sub

    Sub New(textKey As String, v2Key As String)
        Me.TextKey = textKey
        Me.V2Key = v2Key
    End Sub

    Public Property TextKey As String
        Get
            Return _TextKey
        End Get
        Set
            _TextKey = Value
        End Set
    End Property


    Public Property V2Key As String
        Get
            Return _V2Key
        End Get
        Set
            _V2Key = Value
        End Set
    End Property

End Class
