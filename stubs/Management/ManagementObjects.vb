' Stand-in for System.Management (WMI); Mono's own throws NotImplementedException. WMI objects
' here are property bags (Win32_Trustee, Win32_Ace, Win32_SecurityDescriptor, method parameters);
' the one class that does work is Win32_Share on this machine (Create, GetInstances), see
' Win32Share.vb.

Public Class ManagementPath
    Public Sub New(path As String)
        ' "\\server\root\cimv2:Win32_Share" or "Win32_Share".
        Dim colon As Integer = path.LastIndexOf(":"c)
        ClassName = path.Substring(colon + 1)
        If path.StartsWith("\\") Then Server = path.Substring(2).Split("\"c)(0) Else Server = "."
    End Sub

    Public ReadOnly Property Server As String
    Public ReadOnly Property ClassName As String
End Class

Public Class ObjectGetOptions
End Class

Public Class InvokeMethodOptions
End Class

Public Class ManagementBaseObject
    Implements IDisposable

    Public ReadOnly Property Properties As New PropertyDataCollection()

    Default Public Property Item(propertyName As String) As Object
        Get
            Return Properties(propertyName).Value
        End Get
        Set(value As Object)
            Properties(propertyName).Value = value
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class ManagementObject
    Inherits ManagementBaseObject
End Class

Public Class ManagementClass
    Inherits ManagementObject

    Private ReadOnly _path As ManagementPath

    Public Sub New(path As String)
        Me.New(New ManagementPath(path), Nothing)
    End Sub

    Public Sub New(scope As String, path As String, options As ObjectGetOptions)
        Me.New(New ManagementPath(scope & ":" & path), options)
    End Sub

    Public Sub New(path As ManagementPath, options As ObjectGetOptions)
        _path = path
    End Sub

    Public Function GetMethodParameters(methodName As String) As ManagementBaseObject
        ' Only checks the server and returns an empty bag whatever the method name; real WMI gives
        ' a bag holding the method's declared parameters.
        Win32Share.Folder(_path)
        Return New ManagementBaseObject()
    End Function

    Public Function InvokeMethod(methodName As String, inParameters As ManagementBaseObject, options As InvokeMethodOptions) As ManagementBaseObject
        If _path.ClassName <> "Win32_Share" OrElse methodName <> "Create" Then Throw New NotSupportedException(_path.ClassName & "." & methodName)
        Dim outParams As New ManagementBaseObject()
        outParams("ReturnValue") = Win32Share.Create(Win32Share.Folder(_path), CStr(inParameters("Name")), CStr(inParameters("Path")), inParameters("Type"))
        Return outParams
    End Function

    Public Function GetInstances() As ManagementObjectCollection
        If _path.ClassName <> "Win32_Share" Then Throw New NotSupportedException(_path.ClassName)
        Return New ManagementObjectCollection(Win32Share.List(Win32Share.Folder(_path)))
    End Function
End Class

Public Class ManagementObjectCollection
    Inherits ObjectModel.ReadOnlyCollection(Of ManagementObject)
    Implements IDisposable

    Friend Sub New(list As IList(Of ManagementObject))
        MyBase.New(list)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class PropertyDataCollection
    Private ReadOnly _values As New Dictionary(Of String, PropertyData)(StringComparer.OrdinalIgnoreCase)

    Default Public ReadOnly Property Item(propertyName As String) As PropertyData
        Get
            ' Any name gets an empty entry, unlike System.Management, which throws a
            ' ManagementException for a property the object does not have.
            If Not _values.ContainsKey(propertyName) Then _values(propertyName) = New PropertyData()
            Return _values(propertyName)
        End Get
    End Property
End Class

Public Class PropertyData
    Public Property Value As Object
End Class
