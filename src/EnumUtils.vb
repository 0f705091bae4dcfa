' Converts enum values to display strings and back: a value's string is the Description on its
' member if one exists, otherwise the member name, and enumValueOf reverses this by checking every
' member.
Imports System.Reflection
Imports System.ComponentModel

Public Class EnumUtils

    Public Shared Function stringValueOf(ByVal value As System.Enum) As String
        Dim fieldInfo As FieldInfo = value.GetType().GetField(value.ToString())
        Dim attribs As DescriptionAttribute() = DirectCast(fieldInfo.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
        If attribs.Length > 0 Then
            Return attribs(0).Description
        End If
        Return value.ToString()
    End Function

    Public Shared Function enumValueOf(ByVal value As String, ByVal enumType As Type) As Object

        Dim names As String() = System.Enum.GetNames(enumType)
        For Each name As String In names
            ' Equals is case-sensitive, and the first matching member wins if two members share a
            ' string.
            If stringValueOf(System.Enum.Parse(enumType, name)).Equals(value) Then
                Return System.Enum.Parse(enumType, name)
            End If
        Next

        ' Reached when no member matches, which includes a Nothing value.
        Throw New ArgumentException("The string is not a description or value of the specified enum.")

    End Function

End Class
