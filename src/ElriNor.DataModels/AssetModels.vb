Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO

Public Class AssetModels

    Public Shared Function GetHistoryVars() As HistoryVarCollection

        ' This always returns Nothing.
        Return Nothing

    End Function

End Class

''' <summary>
''' Class that represents a photo associated to an asset
''' </summary>
Public Class AssetPhoto

    Implements IDisposable

    Private _img As Image
    Private _id As String
    Private _owner As DataModels.AssetPhotoCollection = Nothing

#Region "CTOR"

    Public Sub New(img As Image)

        If img Is Nothing Then
            Throw New ArgumentNullException("img")
        End If

        ' The photo keeps its own clone, so the caller may dispose the image it passed in. The
        ' clone is released by Dispose.
        Me._img = img.Clone
        ' Ids are upper-case GUID strings. IndexOf compares them ignoring case.
        Me._id = Guid.NewGuid().ToString.ToUpper
    End Sub

#End Region 'ctor

    ''' <summary>
    ''' True if this AssetPhoto belongs to a collection, False otherwise
    ''' </summary>
    Public ReadOnly Property HasOwner As Boolean
        Get
            Return Me.Owner IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the AssetPhotoCollection owner of this AssetPhoto
    ''' </summary>
    Friend Property Owner As DataModels.AssetPhotoCollection
        Get
            Return Me._owner
        End Get
        Set(value As DataModels.AssetPhotoCollection)
            Me._owner = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the unique identifier of the photo
    ''' </summary>
    Public ReadOnly Property Id As String
        Get
            Return Me._id
        End Get
    End Property

    ''' <summary>
    ''' Gets the image associated to this photo
    ''' </summary>
    Public ReadOnly Property Image As Image
        Get
            Return Me._img
        End Get
    End Property

    ''' <summary>
    ''' Gets the data of this AssetPhoto compressed in JPEG format
    ''' </summary>
    ''' <returns></returns>
    Public Function GetImageData() As Byte()

        If Me._img Is Nothing Then
            Return Nothing
        End If


        ' When set, OriginalData is returned as it is instead of re-encoding the image as JPEG, so
        ' the bytes may be in another format.
        If Me.OriginalData IsNot Nothing Then
            Return Me.OriginalData
        End If

        Using oMs As New MemoryStream
            Me._img.Save(oMs, Imaging.ImageFormat.Jpeg)
            Return oMs.ToArray()
        End Using
    End Function

    Public Property OriginalData As Byte()
    
#Region "IDisposable Support"

    Private disposedValue As Boolean ' To detect redundant calls

    '' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The image is disposed whatever the value of disposing. Id becomes Nothing, so a disposed
        ' photo no longer matches any IndexOf lookup.
        If Not Me.disposedValue Then

            Try

                If Me._img IsNot Nothing Then
                    Me._img.Dispose()
                End If

            Catch ex As Exception
            Finally
                Me._img = Nothing
                Me._id = Nothing

            End Try

        End If
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region 'IDisposable Support
End Class

''' <summary>
''' BindingList of AssetPhoto 
''' </summary>
Public Class AssetPhotoCollection

    Inherits BindingList(Of AssetPhoto)

#Region "CTOR/Public Methods"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(list As IList(Of AssetPhoto))
        MyBase.New()

        For Each itm In list
            Me.Add(itm)
        Next

    End Sub

    Public Sub AddRange(items As IEnumerable(Of AssetPhoto))

        If items IsNot Nothing Then

            For Each itm In items
                Me.Add(itm)
            Next

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Gets the index of an AssetPhoto instance within the collection that has the specified Id
    ''' </summary>
    ''' <param name="photoId"></param>
    ''' <returns></returns>
    Public Function IndexOf(photoId As String) As Integer

        ' A Nothing or empty id never matches and gives -1.
        If Not String.IsNullOrEmpty(photoId) Then

            For index = 0 To Me.Count - 1
                Dim itm = MyBase.Item(index)
                If String.Equals(photoId, itm.Id, StringComparison.OrdinalIgnoreCase) Then
                    Return index
                End If
            Next

        End If

        Return -1
    End Function

    ''' <summary>
    ''' Tests whether or not an AssetPhoto in the collection has the specified Id
    ''' </summary>
    ''' <param name="photoId"></param>
    ''' <returns></returns>
    Public Function Contains(photoId As String) As Boolean
        Return Me.IndexOf(photoId) >= 0
    End Function

    ''' <summary>
    ''' Removes the first AssetPhoto with the specified Id and returns it. If no Assetphoto with given Id is found then
    ''' returns Nothing
    ''' </summary>
    ''' <param name="photoId"></param>
    ''' <returns></returns>
    Public Function Remove(photoId As String) As AssetPhoto
        ' If the photo's Owner is this collection, RemoveAt disposes it before it is returned. The
        ' caller then gets a photo whose Image and Id are Nothing.
        Dim removeIndex = Me.IndexOf(photoId)

        If removeIndex >= 0 Then
            Dim itm = MyBase.Item(removeIndex)
            Me.RemoveAt(removeIndex)
            Return itm
        End If

        Return Nothing
    End Function

#Region "CRUD Overrides"

    Protected Overrides Sub RemoveItem(index As Integer)

        Me.DeletePhoto(MyBase.Item(index))
        MyBase.RemoveItem(index)
    End Sub

    Protected Overrides Sub ClearItems()

        ' Photos are disposed while still in the list, before the base clear empties it.
        For Each photo In Me
            Me.DeletePhoto(photo)
        Next

        MyBase.ClearItems()
    End Sub

#End Region

#Region "Helper Methods"

    Private Sub DeletePhoto(ByVal photo As AssetPhoto)

        '' If Photo is owned by this collection then dispose It
        If Object.ReferenceEquals(photo.Owner, Me) Then
            photo.Dispose()
        End If

    End Sub

#End Region
End Class

''' <summary>
''' Represents files attached to an asset
''' </summary>
Public Class AssetFile

    Implements System.ComponentModel.INotifyPropertyChanged
    Implements IDisposable

    Protected _owner As AssetFileCollection
    Protected _name As String
    Protected _description As String
    Protected _extension As String
    Protected _fileGuid As String
    Protected _filepath As String
    Protected _icon As Image = Nothing
    Protected _previewImage As Image = Nothing

#Region "CTOR"

    ''' <summary>
    ''' Each instance gets a new GUID and starts with Saved False.
    ''' </summary>
    Protected Sub New()

        Me.Saved = False
        Me._fileGuid = Guid.NewGuid().ToString
    End Sub

    ''' <summary>
    ''' Creates an instance of file for the given filepath. 
    ''' </summary>
    ''' <param name="filepath"></param>
    Public Sub New(filepath As String)
        Me.New()
        ''Get file info. If no file, throw exception
        Dim fileInfo = New System.IO.FileInfo(filepath)
        If Not fileInfo.Exists Then
            Throw New FileNotFoundException("Could not locate file", filepath)
        End If

        Me._name = System.IO.Path.GetFileNameWithoutExtension(filepath)
        Me._filepath = filepath
        ' The stored extension has no leading dot; for example "scan.PDF" gives name "scan" and
        ' extension "PDF".
        Me._extension = fileInfo.Extension.TrimStart(New Char() {"."c})
    End Sub

#End Region 'ctor

    ''' <summary>
    ''' Gets random guid created for this file
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property FileGuid As String
        Get
            Return Me._fileGuid
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the owner of this file
    ''' </summary>
    ''' <returns></returns>
    Friend Property Owner As AssetFileCollection
        Get
            Return Me._owner
        End Get
        Set(value As AssetFileCollection)
            Me._owner = value
        End Set
    End Property

    ''' <summary>
    ''' Gets an image invicative of this file's classification
    ''' </summary>
    Public Overridable ReadOnly Property Icon As Image
        Get

            ' Icon is cached only after a successful extraction; a missing file or a failed
            ' extraction returns Nothing and is retried on the next read.
            If Me._icon Is Nothing AndAlso System.IO.File.Exists(Me.Filepath) Then
                Try
                    Using iconHandle = TalriTia.Windows.Drawing.IconEx.ExtractAssociatedIcon(Me.Filepath, TalriTia.Windows.Drawing.IconEx.IconSize.Large)
                        Me._icon = iconHandle.ToBitmap()
                    End Using
                Catch ex As Exception
                End Try
            End If

            Return Me._icon
        End Get
    End Property

    ''' <summary>
    ''' Gets the number of bytes used by this file
    ''' </summary>
    Public Overridable ReadOnly Property Length As Long
        Get

            ' This is read from disk on every access and throws if the file no longer exists.
            Dim fInfo As New IO.FileInfo(Me.Filepath)
            Return fInfo.Length
        End Get
    End Property

    ''' <summary>
    ''' Gets an image source used to preview the file
    ''' </summary>
    Public Overridable ReadOnly Property PreviewImage As Image
        Get

            If Me._previewImage Is Nothing AndAlso DataModels.AssetFile.IsImageFile(Me.Filepath) Then
                Try
                    ' Image.FromFile keeps the file locked until the image is disposed, so the
                    ' source is released as soon as the scaled copy exists. Any failure returns
                    ' Nothing and the preview is attempted again on the next read.
                    Using sourceImage = Image.FromFile(Me.Filepath)
                        Me._previewImage = TalriTia.Windows.Drawing.ImageHelper.ScaleImageProportionately(sourceImage, 320, False)
                    End Using
                Catch ex As Exception
                    Return Nothing
                End Try
            End If

            Return Me._previewImage
        End Get
    End Property

    ''' <summary>
    ''' True if the file compared against the supported list
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <returns></returns>
    Private Shared Function IsImageFile(filename As String) As Boolean
        If String.IsNullOrEmpty(filename) Then Return False

        ' Only the extension is checked, ignoring case, not the file's contents.
        Dim ext = IO.Path.GetExtension(filename)
        For Each imgExt In {".PNG", ".BMP", ".JPG", ".JPEG", ".GIF"}
            If String.Equals(imgExt, ext, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Gets or sets a meaningful name or code to help identify the file
    ''' </summary>
    ''' <returns></returns>
    Public Property Name As String
        Get
            Return Me._name
        End Get
        Set(value As String)
            ' The comparison is ordinal and case-sensitive, and Nothing and "" count as different
            ' values, so either change raises PropertyChanged.
            If Not String.Equals(Me._name, value) Then
                Me._name = value
                Me.OnPropertyChanged("Name")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a description for the file
    ''' </summary>
    Public Property Description As String
        Get
            Return Me._description
        End Get
        Set(value As String)
            If Not String.Equals(Me._description, value) Then
                Me._description = value
                Me.OnPropertyChanged("Description")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the extension for this particular Asset file entry
    ''' </summary>
    Public ReadOnly Property FileExtension As String
        Get
            Return Me._extension
        End Get
    End Property

#Region "File System Access Methods "

    ''' <summary>
    ''' Gets the filepath for the file associated to this AssetFile
    ''' </summary>
    Public ReadOnly Property Filepath As String
        Get
            Return Me._filepath
        End Get
    End Property

    ''' <summary>
    ''' Gets the file name and extension
    ''' </summary>
    Public ReadOnly Property NameWithExt As String
        Get
            ' For example, Name "report" with extension "pdf" gives "report.pdf". A Name of
            ' Nothing gives ".pdf".
            Return String.Format("{0}.{1}", Me.Name, Me.FileExtension)
        End Get
    End Property

    ''' <summary>
    ''' Gets the data for this file from the file system
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Function GetData() As Byte()
        ' A missing file gives Nothing rather than an exception.
        If Not File.Exists(Me.Filepath) Then
            Return Nothing
        End If

        Return File.ReadAllBytes(Me.Filepath)
    End Function

    ''' <summary>
    ''' Gets the hash key for the file associated to this AssetFile
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Function GetFileHash() As String

        '' Get file as stream
        Using oFs As New FileStream(Me.Filepath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using sha256 As New System.Security.Cryptography.SHA256CryptoServiceProvider()
                Return Convert.ToBase64String(sha256.ComputeHash(oFs))
            End Using
        End Using

    End Function

    Public Property Saved As Boolean

#End Region 'File System Access

#Region "INotifyProperty changed"

    Private Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region 'INotifyProperty changed

#Region "IDisposable Support"

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            ' The preview and icon are released only on an explicit Dispose, not from a finalizer.
            If disposing Then

                Try

                    If Me._previewImage IsNot Nothing Then Me._previewImage.Dispose()

                Catch ex As Exception
                Finally
                    Me._previewImage = Nothing

                End Try

                Try

                    If Me._icon IsNot Nothing Then Me._icon.Dispose()

                Catch ex As Exception
                Finally
                    Me._icon = Nothing

                End Try

            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region 'IDisposable Support

End Class

''' <summary>
''' BindingList of AssetFile that holds each file only once
''' </summary>
Public Class AssetFileCollection

    Inherits BindingList(Of AssetFile)

#Region "CTOR"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub AddRange(files As IEnumerable(Of AssetFile))

        ' files must not be Nothing.
        For Each itm In files
            Me.Add(itm)
        Next

    End Sub

#End Region 'ctor

#Region "CRUD Overrides"

    Protected Overrides Sub InsertItem(index As Integer, item As AssetFile)
        ' Duplicates are dropped silently, so Add, AddRange and Insert can leave Count unchanged.
        ' A file is a duplicate if it is the same instance or has the same path, ignoring case.
        If Not Me.ContainsFile(item) Then
            MyBase.InsertItem(index, item)
        End If
    End Sub

    Protected Overrides Sub RemoveItem(index As Integer)
        ' Only files owned by this collection are disposed. Others are just removed.
        Me.DeleteFile(MyBase.Item(index))
        MyBase.RemoveItem(index)
    End Sub

    Protected Overrides Sub ClearItems()

        For Each file As AssetFile In Me
            Me.DeleteFile(file)
        Next

        MyBase.ClearItems()
    End Sub

#End Region 'CRUD Overrides

#Region "Helper Methods"

    Private Sub DeleteFile(file As AssetFile)

        If Object.ReferenceEquals(file.Owner, Me) Then
            file.Dispose()
        End If

    End Sub

#End Region 'Helper Methods

#Region "Get Methods"

    ''' <summary>
    ''' Returns a boolean indicating whether this collection contains and AssetFile that represents the same file as the 
    ''' given AssetFile
    ''' </summary>
    ''' <param name="item"></param>
    ''' <returns></returns>
    Public Function ContainsFile(item As AssetFile) As Boolean
        Return Me.IndexOfFile(item) >= 0
    End Function

    ''' <summary>
    ''' Gets the index of an in the collection that represents the same file as the given AssetFile
    ''' </summary>
    ''' <param name="item"></param>
    ''' <returns></returns>
    Public Function IndexOfFile(item As AssetFile) As Integer

        ' The same instance is found first, then a match by path.
        Dim itmIndex = Me.IndexOf(item)
        If itmIndex >= 0 Then Return itmIndex

        For index = 0 To Me.Count - 1
            Dim itm = MyBase.Item(index)

            ' A file without a Filepath, such as an AssetFileImage, is matched only by instance,
            ' never by path.
            If Not String.IsNullOrEmpty(item.Filepath) AndAlso String.Equals(itm.Filepath, item.Filepath, StringComparison.OrdinalIgnoreCase) Then
                Return index
            End If

        Next

        Return -1
    End Function


#End Region

End Class

''' <summary>
''' A specilization of Asset File used to implement an image that will be uploaded as an attachment to an asset
''' </summary>
Public Class AssetFileImage

    Inherits AssetFile

    Protected _image As Image
    Private _dtCreatedUtc As DateTime
    Private _length As Long?

#Region "CTOR "

    Protected Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Creates an instance of this class initialize with the contents of the given image
    ''' </summary>
    ''' <param name="img"></param>
    Public Sub New(img As Image)
        Me.New()

        If img Is Nothing Then
            Throw New ArgumentNullException("img")
        End If

        ' The image is not cloned, so this object takes ownership and disposes it. Filepath stays
        ' Nothing, which is why Icon, PreviewImage, Length and GetData are overridden here.
        Me._image = img
        Me._extension = "jpg"
        Me._dtCreatedUtc = DateTime.UtcNow
    End Sub

#End Region 'CTOR

    ''' <summary>
    ''' Gets the date and time in which this image was created
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property CreatedUtc As DateTime
        Get
            Return Me._dtCreatedUtc
        End Get
    End Property

    Public Overrides ReadOnly Property Icon As Image
        Get
            ' The shared image is returned without being stored in _icon, so Dispose never
            ' disposes the shared resource.
            Return Elvetix.Core.Win.UI.SharedResourceHelper.GenericPicture_Small
        End Get
    End Property

    Public Overrides ReadOnly Property PreviewImage As Image
        Get

            ' A failed scale is swallowed and retried on the next read.
            If Me._previewImage Is Nothing Then
                Try
                    Me._previewImage = TalriTia.Windows.Drawing.ImageHelper.ScaleImageProportionately(Me._image, 320, False)
                Catch ex As Exception
                End Try
            End If

            Return Me._previewImage
        End Get
    End Property

    Public Overrides ReadOnly Property Length As Long
        Get
            ' The size is that of one JPEG encoding, cached after the first read. It is -1 if
            ' encoding failed, and that value stays cached.
            If Me._length Is Nothing Then
                Try
                    Me._length = GetData.Length
                Catch ex As Exception
                    Me._length = -1
                End Try
            End If

            Return Me._length
        End Get
    End Property

    ''' <summary>
    ''' Gets the Image associated to this AssetFileImage as a JPEG encoded byte array
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function GetData() As Byte()
        ' The image is re-encoded on every call, so the bytes and their hash may differ between
        ' calls.
        Using oMs As New MemoryStream
            Me._image.Save(oMs, Imaging.ImageFormat.Jpeg)
            oMs.Flush()
            Return oMs.ToArray()
        End Using
    End Function

#Region "IDisposable Support"

    Protected Overrides Sub Dispose(disposing As Boolean)

        ' The base releases the preview first, then the image itself is disposed.
        MyBase.Dispose(disposing)

        If disposing Then

            Try
                If Me._image IsNot Nothing Then Me._image.Dispose()
            Catch ex As Exception
            Finally
                Me._image = Nothing
            End Try

        End If
    End Sub

#End Region

End Class

''' <summary>
''' Represents the event arguments that are passed when an asset manifest is submitted
''' </summary>
Public Class ManifestSubmittedEventArgs
    Inherits EventArgs

#Region "Public Properties"

    Public Property SubmitError As SubmitErrorReason

#End Region

#Region "CTOR"

    Public Sub New(submitError As SubmitErrorReason)
        ' The parameterless constructor leaves SubmitError at its default value.
        Me.New()
        Me.SubmitError = submitError
    End Sub

    Public Sub New()
    End Sub

#End Region

End Class

''' <summary>
''' Handles binding by models for carrier specific labels
''' </summary>
Public Class ParentIdModel

    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Fields"

    Private _value As String
    Private _bEnabled As Boolean
    Private _bIsReadonly As Boolean
    Private _owner As DataModels.AssetManifest = Nothing

#End Region

#Region "CTOR"

    Public Sub New(owner As AssetManifest)
        MyBase.New()

        If owner Is Nothing Then
            ' Every model must belong to a manifest.
            Throw New ArgumentNullException()
        End If

        Me._owner = owner
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Gets a boolean indicating whether or not this model has a carrier specific 
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property HasValue() As Boolean
        Get
            ' A whitespace-only value counts as no value.
            Return Not String.IsNullOrEmpty(Me._value) AndAlso Me._value.Trim.Length > 0
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets a value that indicates whether the User is currently authorized to enter the parent id
    ''' </summary>
    ''' <returns></returns>
    Public Property Enabled As Boolean
        Get
            Return Me._bEnabled
        End Get
        Set(value As Boolean)
            If value <> Me._bEnabled Then
                Me._bEnabled = value
                Me.OnPropertyChanged("Enabled")
            End If
        End Set
    End Property

    Public Property IsReadonly As Boolean
        Get
            Return Me._bIsReadonly
        End Get
        Set(value As Boolean)
            If value <> Me._bIsReadonly Then
                Me._bIsReadonly = value
                Me.OnPropertyChanged("IsReadonly")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value that this record models
    ''' </summary>
    ''' <returns></returns>
    Public Property Value() As String
        Get
            Return Me._value
        End Get
        Set(value As String)
            ' Incoming text is trimmed. If the trimmed text equals the current value, it is kept
            ' and PropertyChanged is raised without carrier processing. For example, with "ABC"
            ' stored, setting " ABC " only raises PropertyChanged.
            If Not String.Equals(value, Me._value) Then
                If Not String.IsNullOrEmpty(value) Then
                    value = value.Trim

                    If String.Equals(Me._value, value) Then
                        Me._value = value.Trim
                        Me.OnPropertyChanged("Value")
                        Exit Property
                    End If
                End If

                ' Whitespace-only input has been trimmed to "" at this point, so it is stored as
                ' "" and skips carrier processing.
                Me._value = value

                If Not String.IsNullOrEmpty(Me._value) AndAlso Not String.IsNullOrEmpty(Me._value.Trim) Then
                    '' Add check to see if parent id id valid against the group and ScanRelationship for carrier

                    Me._value = ElriNor.Core.ZenneRixData.ProcessCarrierRelationship(Me._value)

                End If

                Me.OnPropertyChanged("Value")
            End If
        End Set
    End Property

#End Region

#Region "Public Methods"

    Public Sub Clear()
        ' This raises PropertyChanged only if a value was set.
        Me.Value = Nothing
    End Sub

#End Region

#Region "INotifyProperty changed"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

End Class
