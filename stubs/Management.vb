' Stand-in for System.Management (WMI), compiled into SURFControl as source.
'
' Under Mono every WMI query throws NotImplementedException, so SURFControl does not reference
' System.Management.dll and uses these few types instead, with only the members it uses.
'
' The query "SELECT * FROM Win32_PNPEntity" is answered from the file PnPEntities.txt in the working
' directory: one ManagementObject per non-empty line, written as Name<TAB>DeviceID, e.g.
'     USB Serial Port (COM4)<TAB>USB\VID_227C&PID_0001\1
' No file, no entities. Any other query finds nothing.

Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO

Namespace Global.System.Management

    Public Class ObjectQuery

        Private queryStringValue As String

        Public Sub New(ByVal query As String)
            queryStringValue = query
        End Sub

        Public ReadOnly Property QueryString() As String
            Get
                Return queryStringValue
            End Get
        End Property
    End Class

    Public Class ManagementObject

        Private properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        ' Throws KeyNotFoundException for a property the object does not have.
        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                Return properties(propertyName)
            End Get
            Set(ByVal value As Object)
                properties(propertyName) = value
            End Set
        End Property
    End Class

    Public Class ManagementObjectCollection
        Inherits ReadOnlyCollection(Of ManagementObject)

        Public Sub New(ByVal objects As IList(Of ManagementObject))
            MyBase.New(objects)
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Inherits Component

        Public Const PnPEntitiesFile As String = "PnPEntities.txt"

        Private queryValue As ObjectQuery

        Public Sub New(ByVal query As ObjectQuery)
            queryValue = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim objects As New List(Of ManagementObject)
            Dim query As String = ""
            If queryValue IsNot Nothing AndAlso queryValue.QueryString IsNot Nothing Then query = queryValue.QueryString
            If query.IndexOf("Win32_PNPEntity", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso File.Exists(PnPEntitiesFile) Then
                For Each line As String In File.ReadAllLines(PnPEntitiesFile)
                    If line.Trim() <> "" Then
                        Dim fields() As String = line.Split(New Char() {ControlChars.Tab}, 2)
                        Dim entity As New ManagementObject()
                        entity("Name") = fields(0)
                        If fields.Length > 1 Then
                            entity("DeviceID") = fields(1)
                        Else
                            entity("DeviceID") = ""
                        End If
                        objects.Add(entity)
                    End If
                Next
            End If
            Return New ManagementObjectCollection(objects)
        End Function
    End Class

End Namespace
