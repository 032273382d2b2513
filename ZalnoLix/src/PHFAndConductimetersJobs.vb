' Plain property classes give a nested shape for a tag reading. JsonData holds a tag name, data
' type, count, timestamp and an array of Values entries, and each entry pairs its own TimeStamp
' with a Value and a Quality. The classes hold no logic.
Imports System.Web.Script.Serialization
Public Class JsonData
    Public Property Tagname As String
    Public Property ValueDataType As Integer
    Public Property NumberOfValues As Integer
    ''' <summary>
    ''' The empty parentheses after the name form an empty parameter list, so this is one flat
    ''' array, and nothing ties its length to NumberOfValues.
    ''' </summary>
    Public Property Values() As Values()
    Public Property TimeStamp As TimeStamp
End Class
Public Class TimeStamp
    Public Property Seconds As Long
    Public Property Subseconds As Long
End Class
Public Class Blob
End Class
Public Class ArrayPtr
    Public Property value As Integer
End Class
Public Class Value
    ''' <summary>
    ''' The brackets escape VB keywords so they can be used as property names.
    ''' </summary>
    Public Property [Short] As Short
    Public Property [Integer] As Integer
    Public Property Float As Double
    Public Property DoubleFloat As Double
    Public Property Int64 As Long
    Public Property UInt16 As UInt16
    Public Property UInt32 As UInt32
    Public Property UInt64 As UInt64
    Public Property [Byte] As Byte
    Public Property [SByte] As SByte
    Public Property Blob As Blob
    Public Property ArrayPtr As ArrayPtr
    Public Property StringValue As String
End Class
Public Class Quality
    Public Property Deleted As Boolean
    Public Property Replaced As String
    Public Property QualityStatus As Integer
    Public Property QualitySubStatus As Integer
End Class
Public Class Values
    Public Property TimeStamp As TimeStamp
    ''' <summary>
    ''' Object-typed members accept any value assigned to them.
    ''' </summary>
    Public Property Tagname As Object
    Public Property ValueDataType As Integer
    Public Property Value As Value
    Public Property Quality As Quality
    Public Property ValueObject As Object
    Public Property Comments As Object
    Public Property Attributes As Object
End Class
