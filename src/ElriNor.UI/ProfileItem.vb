' Wraps a login profile DTO together with an image, and exposes the profile's name, description
' and ID as read-only properties that read straight through to it.
Imports Elvetix.Desktop.Core.Dtos

Public Class ProfileItem

    Public Sub New()

    End Sub

    Public Sub New(profileDto As LoginProfileDto)

        ProfileInfo = profileDto
    End Sub

    Public Property ProfileInfo As LoginProfileDto
    Public Property ProfileImage As Image

    ''' <summary>
    ''' These getters read ProfileInfo directly, so it must be set, by the second constructor or the
    ''' property, before any of them is read.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return ProfileInfo.Name
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return ProfileInfo.Description
        End Get
    End Property

    Public ReadOnly Property ProfileID As Integer
        Get
            Return ProfileInfo.ProfileId
        End Get
    End Property
End Class
