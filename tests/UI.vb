''' <summary>
''' Test helpers for driving forms: reach a designer field, pump messages until a condition holds.
''' </summary>
Public Module UI

    Public Function Field(Of T)(ByVal owner As Object, ByVal name As String) As T
        Dim info As System.Reflection.FieldInfo = Nothing
        Dim type As Type = owner.GetType()
        While info Is Nothing AndAlso type IsNot Nothing
            info = type.GetField("_" & name, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
            If info Is Nothing Then info = type.GetField(name, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)
            type = type.BaseType
        End While
        Return CType(info.GetValue(owner), T)
    End Function

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 10000) As Boolean
        Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < timeoutMs
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

End Module
