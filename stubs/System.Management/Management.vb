' Stand-in for Windows' System.Management (WMI): answers the service query
' SELECT * FROM Win32_Service WHERE Name = '...' from a plain text record of installed services,
' <local application data>/System.Management/services.txt, one service a line: name, path and state,
' separated by tabs.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class WqlObjectQuery
        Public ReadOnly Property QueryString As String

        Public Sub New(ByVal query As String)
            QueryString = query
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Inherits ComponentModel.Component
        Private ReadOnly query As WqlObjectQuery

        Public Sub New(ByVal query As WqlObjectQuery)
            Me.query = query
        End Sub

        ' Every recorded service whose name equals the query's literal; none where there is no record.
        Public Function [Get]() As ManagementObjectCollection
            Dim match As Match = Regex.Match(query.QueryString, "^SELECT \* FROM Win32_Service WHERE Name = '((?:[^'\\]|\\.)*)'$", RegexOptions.IgnoreCase)
            If Not match.Success Then Throw New NotSupportedException("Only a Win32_Service query by Name is known: " & query.QueryString)
            Dim name As String = Regex.Replace(match.Groups(1).Value, "\\(.)", "$1")
            Dim services As New List(Of ManagementObject)
            Dim record As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "System.Management", "services.txt")
            If File.Exists(record) Then
                For Each line As String In File.ReadAllLines(record)
                    Dim fields() As String = line.Split(ControlChars.Tab)
                    If fields.Length = 3 AndAlso fields(0) = name Then services.Add(New ManagementObject(fields))
                Next
            End If
            Return New ManagementObjectCollection(services)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits ObjectModel.ReadOnlyCollection(Of ManagementObject)
        Implements IDisposable

        Friend Sub New(ByVal services As IList(Of ManagementObject))
            MyBase.New(services)
        End Sub

        ' The record is read whole by the searcher, so there is nothing held to release.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObject
        Inherits ComponentModel.Component
        Private ReadOnly fields() As String

        Friend Sub New(ByVal fields() As String)
            Me.fields = fields
        End Sub

        Public Function GetPropertyValue(ByVal propertyName As String) As Object
            Return fields(Array.IndexOf({"Name", "PathName", "State"}, propertyName))
        End Function
    End Class

End Namespace
