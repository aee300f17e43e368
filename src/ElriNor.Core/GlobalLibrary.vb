' Holds process-wide shared state and helpers: the current screen, a user font picked from client
' settings, a resource manager, barcode generation and temp-file cleanup. InitializeGlobals builds
' the resource manager and then the font, and it must run before UserFont is read, because the
' font field starts as Nothing. Both barcode methods set up the barcode library the same way and
' differ only in what they return.
Option Explicit On
Option Strict On
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports BarcodeNETWorkShop

<CLSCompliant(False)>
Public Class GlobalLibrary
    ''' <summary>
    ''' Starts as Nothing and is filled by InitializeUserFont or by the UserFont setter.
    ''' </summary>
    Private Shared fontType As System.Drawing.Font
    Private Shared IntraResources As System.Resources.ResourceManager
    Private Shared m_sCurrentScreen As ScreenType = ScreenType.Receive
    Public Shared Property CurrentScreen() As ScreenType
        Get
            Return GlobalLibrary.m_sCurrentScreen
        End Get
        Set(ByVal Value As ScreenType)
            GlobalLibrary.m_sCurrentScreen = Value
        End Set
    End Property

    ' App settings
    Private Shared m_sAppPath As String

    'Can user run Label Designer
    Private Shared b_CanRunLabelDesigner As Boolean
    'Can user run the Layout Manager
    Private Shared b_CanRunLayoutManager As Boolean
    'defines for shell command
    Private Declare Function ShellEx Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, _
                ByVal lpFile As String, ByVal lpParameters As String, _
                ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    Public Shared Function GetAppVersionString() As String
        Return System.Reflection.Assembly.GetEntryAssembly.GetName.Version.ToString()
    End Function

    ''' <summary>
    ''' Arial 10.25 when the large-font setting is on, 8.25 otherwise; any exception while reading
    ''' settings also gives 8.25, so a font is always set afterwards.
    ''' </summary>
    Public Shared Sub InitializeUserFont()
        Try
            If ZenneRixData.GetClientSettings.Main.LargeFontEnabled = True Then
                GlobalLibrary.fontType = New System.Drawing.Font("Arial", 10.25!)
            Else
                GlobalLibrary.fontType = New System.Drawing.Font("Arial", 8.25!)
            End If
        Catch ex As Exception
            GlobalLibrary.fontType = New System.Drawing.Font("Arial", 8.25!)
        End Try
    End Sub
    Public Shared Sub InitializeGlobals()
        ' The base name is the executing assembly's file name without its extension plus
        ' ".IntraMessages", so a CodeBase ending in Foo.dll gives "Foo.IntraMessages".
        IntraResources = New System.Resources.ResourceManager(System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().CodeBase) & ".IntraMessages", System.Reflection.Assembly.GetExecutingAssembly())
        InitializeUserFont()
    End Sub

    'This function will create the barcode image
    Public Shared Function GetBarcodeImage(ByVal bcNumber As String, ByVal bShowBarcodeText As Boolean) As System.Drawing.Bitmap

        ' Upper-cases the text first, so "ab12" and "AB12" give the same barcode; a Nothing number
        ' throws on ToUpper.
        Return (New BarcodeNETWindows() With {.BARCODENET_LICENSE_CODE = "<BARCODENET_LICENSE_CODE>", .BARCODENET_LICENSE_TITLE = "Sample Licensee [ENTERPRISE UNLIMITED 20090626]", .BarcodeType = CType(23, BarcodeNETWorkShop.Core.BARCODE_TYPE), .BarcodeText = bcNumber.ToUpper(), .ShowBarcodeText = bShowBarcodeText}).GetBarcodeBitmap()
    End Function

    'This function will create the barcode image
    Public Shared Function GetBarcodeData(ByVal bcNumber As String, ByVal bShowBarcodeText As Boolean) As Byte()
        ' Uses the same settings as GetBarcodeImage, but returns the bitmap as encoded bytes in
        ' the file format given by the cast constant, not as a Bitmap.
        Return (New BarcodeNETWindows() With {.BARCODENET_LICENSE_CODE = "<BARCODENET_LICENSE_CODE>", .BARCODENET_LICENSE_TITLE = "Sample Licensee [ENTERPRISE UNLIMITED 20090626]", .BarcodeType = CType(23, BarcodeNETWorkShop.Core.BARCODE_TYPE), .BarcodeText = bcNumber.ToUpper(), .ShowBarcodeText = bShowBarcodeText}).GetBarcodeBitmap(CType(3, BarcodeNETWorkShop.Core.FILE_FORMAT))
    End Function

    Public Shared Sub TestingFunction()
        MessageBox.Show("Hi!  This feature is currently being worked on!  It will be avaliable next time!", "Oooops", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public Shared ReadOnly Property IsEnterpriseEnabled As Boolean
        Get
            ' Read from the profile settings on every access instead of being stored here.
            Return ZenneRixData.GetProfileSettings().SpeedConsole.EnterpriseVersionEnabled
        End Get
    End Property

    'We need this old fashion function for some function calls.  Just stuff like that which requires the pass by ref
    Public Shared Function BoolToInt(ByVal bVal As Boolean) As Integer
        ' Gives 1 for True and 0 for False, unlike CInt(True), which gives -1 in Visual Basic.
        If bVal Then Return 1
        Return 0
    End Function

    Public Shared Property UserFont() As System.Drawing.Font
        Get
            Return GlobalLibrary.fontType
        End Get
        Set(ByVal Value As System.Drawing.Font)
            ' Replaces the shared font seen by every later UserFont read.
            GlobalLibrary.fontType = Value
        End Set
    End Property

    'Support function for cleaning up files so I can debug better
    Public Shared Sub CleanupTempFiles(ByVal directory As String, ByVal pattern As String, ByVal excludeFilepath As String)
        ' Deletes the top-level files in directory that match pattern, except the one whose full
        ' path equals excludeFilepath, ignoring case. A missing directory or any other error ends
        ' the method quietly.
        Try
            Dim dirInfo As New IO.DirectoryInfo(directory)
            If Not dirInfo.Exists Then Exit Sub

            Dim infoFiles() As IO.FileInfo = dirInfo.GetFiles(pattern, IO.SearchOption.TopDirectoryOnly)
            If infoFiles Is Nothing Then Exit Sub

            For Each fileInfo As IO.FileInfo In infoFiles
                Try

                    ' The check compares against FullName, so excludeFilepath must be a full path:
                    ' with pattern "*.tmp", "C:\T\KEEP.TMP" spares C:\T\keep.tmp and removes
                    ' C:\T\a.tmp.
                    If Not String.Equals(fileInfo.FullName, excludeFilepath, StringComparison.OrdinalIgnoreCase) Then
                        fileInfo.Delete()
                    End If
                Catch ex As Exception
                    'Just ignore files not being erased.  Probably in use...
                End Try
            Next

        Catch ex As Exception
        End Try
    End Sub
End Class
