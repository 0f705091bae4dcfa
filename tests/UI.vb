''' <summary>
''' Test helpers for driving forms as a user would: reach a designer field, click a link, pump
''' messages until a condition holds, close the message boxes an action shows.
''' </summary>
Public Module UI

    Private Const Members As System.Reflection.BindingFlags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public

    Public Function Field(Of T)(ByVal owner As Object, ByVal name As String) As T
        Dim info As System.Reflection.FieldInfo = Nothing
        Dim type As Type = owner.GetType()
        While info Is Nothing AndAlso type IsNot Nothing
            info = If(type.GetField("_" & name, Members), type.GetField(name, Members))
            type = type.BaseType
        End While
        Return CType(info.GetValue(owner), T)
    End Function

    Public Sub ClickLink(ByVal owner As Object, ByVal name As String)
        Dim link As LinkLabel = Field(Of LinkLabel)(owner, name)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Members).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 10000) As Boolean
        Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < timeoutMs
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' Runs the action, closing each message box that it shows; returns their texts.
    ''' </summary>
    Public Function MessagesShown(ByVal action As Action) As String
        Dim texts As New System.Text.StringBuilder
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                    For Each text As System.Reflection.FieldInfo In box.GetType().GetFields(Members).Where(Function(f) f.FieldType Is GetType(String))
                        texts.Append(text.GetValue(box)).Append("|")
                    Next
                    box.Close()
                Next
            End Sub
        timer.Start()
        Try
            action()
            WaitFor(Function() False, 200)
        Finally
            timer.Stop()
        End Try
        Return texts.ToString()
    End Function

    ''' <summary>
    ''' Runs the action, answering the file dialog that it shows with the given file name.
    ''' </summary>
    Public Sub SaveAs(ByVal file As String, ByVal action As Action)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "DialogForm").ToList()
                    Dim owner As Object = dialog.GetType().GetField("owner", Members).GetValue(dialog)
                    Field(Of ComboBox)(owner, "fileNameComboBox").Text = file
                    Field(Of Button)(owner, "openSaveButton").PerformClick()
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
        End Try
    End Sub

End Module
