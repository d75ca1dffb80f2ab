' Stand-in for System.Management, built only where WMI (a Windows service) is missing. It holds
' the members the program calls, and answers "select * from Win32_X" from a plain text data file
' that the environment variable WMI_STAND_IN_DATA names:
'
'   # a comment
'   [Win32_Processor]                       each header starts one instance of that class
'   Name : String = CPU0                    a property: name, type and value
'   Characteristics : UInt16[] = 4|236      array elements are separated by |
'   VoltageCaps : UInt32                    a property without a value
'
' Types are those of the System namespace (String, UInt32, Boolean, Byte[], ...). A class with no
' instance in the file is unknown, and the query throws, as WMI does for an invalid class.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class EnumerationOptions
        Public Property Timeout As TimeSpan = Threading.Timeout.InfiniteTimeSpan
    End Class

    Public Class ManagementObjectSearcher
        Implements IDisposable

        Private ReadOnly queryString As String

        Public Property Options As New EnumerationOptions

        Public Sub New(ByVal queryString As String)
            Me.queryString = queryString
        End Sub

        ''' <summary>
        ''' Runs the query afresh on every call, reading the data file, and waits for it no longer
        ''' than Options.Timeout.
        ''' </summary>
        Public Function [Get]() As List(Of ManagementObject)
            Dim reading = Task.Run(Function() Query(queryString))
            If Not CType(reading, IAsyncResult).AsyncWaitHandle.WaitOne(Options.Timeout) Then Throw New ManagementException("Timed out")
            Return reading.GetAwaiter().GetResult()
        End Function

        Private Shared Function Query(ByVal queryString As String) As List(Of ManagementObject)
            Dim wql = Regex.Match(queryString, "^\s*select\s+\*\s+from\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            If Not wql.Success Then Throw New ManagementException("Invalid query")
            Dim found As New List(Of ManagementObject)
            Dim current As ManagementObject = Nothing
            For Each line As String In File.ReadAllLines(Environment.GetEnvironmentVariable("WMI_STAND_IN_DATA"))
                line = line.Trim()
                If line = "" OrElse line.StartsWith("#") Then Continue For
                If line.StartsWith("[") Then
                    Dim className As String = line.Trim("["c, "]"c)
                    current = If(String.Equals(className, wql.Groups(1).Value, StringComparison.OrdinalIgnoreCase), New ManagementObject(className), Nothing)
                    If current IsNot Nothing Then found.Add(current)
                ElseIf current IsNot Nothing Then
                    current.Properties.Add(New PropertyData(line))
                End If
            Next
            If found.Count = 0 Then Throw New ManagementException("Invalid class")
            Return found
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObject
        Private ReadOnly className As String

        Public ReadOnly Property Properties As New List(Of PropertyData)

        Friend Sub New(ByVal className As String)
            Me.className = className
        End Sub

        ''' <summary>
        ''' The value of a property; a name the class does not have throws, as WMI does.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                For Each found As PropertyData In Properties
                    If String.Equals(found.Name, propertyName, StringComparison.OrdinalIgnoreCase) Then Return found.Value
                Next
                Throw New ManagementException("Not found")
            End Get
        End Property

        ''' <summary>
        ''' The object's path: machine, namespace and class.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "\\" & Environment.MachineName & "\root\cimv2:" & className
        End Function
    End Class

    Public Class PropertyData
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object

        ''' <summary>
        ''' Reads one "Name : Type = value" line of the data file; without "= value" the property
        ''' has no value (Nothing).
        ''' </summary>
        Friend Sub New(ByVal line As String)
            Dim parts = Regex.Match(line, "^(\w+)\s*:\s*([\w\[\]]+)\s*(=\s?(.*))?$")
            Name = parts.Groups(1).Value
            Dim valueType As Type = Type.GetType("System." & parts.Groups(2).Value, True)
            If Not parts.Groups(3).Success Then Return
            Dim text As String = parts.Groups(4).Value
            If valueType.IsArray Then
                Dim elements As String() = If(text = "", New String() {}, text.Split("|"c))
                Dim values As Array = Array.CreateInstance(valueType.GetElementType(), elements.Length)
                For i As Integer = 0 To elements.Length - 1
                    values.SetValue(Convert.ChangeType(elements(i), valueType.GetElementType(), CultureInfo.InvariantCulture), i)
                Next
                Value = values
            Else
                Value = Convert.ChangeType(text, valueType, CultureInfo.InvariantCulture)
            End If
        End Sub
    End Class
End Namespace
