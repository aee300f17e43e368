Imports System.Runtime.Remoting
Imports System.Collections
Imports System.Security.Principal

''' Helper class that encapsulates all of the .NET Framework-specific
''' functionality.
Public Class RemotingHelper
    Public Sub New()
        MyBase.New()
    End Sub

    ' private data fields
    Private Shared mblnInitialized As Boolean
    Private Shared mobjWellKnownTypes As IDictionary
    ''' Static method to fetch a reference to an object within a 
    ''' remoted AppDomain.
    ''' The type of object being requested. 
    ''' The object corresponding to the type requested.
    ''' This is using .NET Remoting. 
    Public Shared Function GetObject(ByVal value As Type) As Object
        Dim objWellKnownType As WellKnownClientTypeEntry

        ' Make sure we are initialized.
        If Not mblnInitialized Then
            ' Built on first use only; types registered after that are not seen unless
            ' InitTypeCache is called again.
            InitTypeCache()
        End If

        ' find the registered type
        objWellKnownType = CType(mobjWellKnownTypes(value), WellKnownClientTypeEntry)
        If objWellKnownType Is Nothing Then
            Throw New RemotingException( _
                "Type " & value.ToString() & " not found.")
        End If

        ' return the reference
        Return Activator.GetObject( _
                objWellKnownType.ObjectType, _
                objWellKnownType.ObjectUrl)
    End Function

    ' Loops through the remoting configuration data and creates a
    ' hashtable where the type is the key and the
    ' registered type information is the value.
    Public Shared Sub InitTypeCache()
        Dim objWellKnownType As WellKnownClientTypeEntry
        Dim objEntries() As WellKnownClientTypeEntry

        ' set that we have initialized and build a hashtable
        ' of all of the known remoted types
        mblnInitialized = True
        mobjWellKnownTypes = New Hashtable()

        ' get the list of remote well-known types, loop through them
        ' adding the type and the remoting entry
        ' to the known types hash
        objEntries = RemotingConfiguration.GetRegisteredWellKnownClientTypes()
        For Each objWellKnownType In objEntries
            If objWellKnownType.ObjectType Is Nothing Then
                Throw New RemotingException( _
                    "Remote configured types could not be found. Please check the configuration." + vbCrLf + " *InitTypeCache*")
            End If
            ' Add throws if the same type is registered twice.
            mobjWellKnownTypes.Add(objWellKnownType.ObjectType, objWellKnownType)
        Next
    End Sub
End Class
