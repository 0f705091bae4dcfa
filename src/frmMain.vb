' Lets a logged-in user pick a group of an enterprise, check users across groups, make a numeric
' passcode (one shared or one per user) within the group's length rules, send the passcode changes
' to the server and export the results to CSV. Requests go out through the broadworks client, and
' the answers come back as its events. The group list answer fills lstGroups from a worker thread.
' Selecting a group fetches its users behind a progress dialog that waits on m_autoResetGetUsers,
' and the user list answer then asks for the passcode rules. listOfSelectedUsers, selectedLength,
' UniquePasscode and lblPassCode carry the choices from tab to tab, and tabReset_Enter turns them
' into rows of resetList whose status column is filled as answers arrive.
Imports System.IO

Public Class frmMain
    Public WithEvents broadworks As Interop.OCI.Client
    Public serviceProviderId As String
    Public domain As String
    Public isEnterprise As Boolean
    Public groupID As String
    Public phoneNumber As String

    ''' <summary>
    ''' Written by the worker thread and read on the UI thread. Invoke is synchronous, so each value
    ''' is added to the list before the loop overwrites it.
    ''' </summary>
    Private m_currentGroupListItem As String
    Private m_UserGetListInGroupRequestInProcess As Boolean = False
    Private m_currentGroupID As String = Nothing
    ''' <summary>
    ''' Set by the user list answer and waited on by GetUsersWorker, so the progress dialog stays
    ''' open until the users are listed.
    ''' </summary>
    Private m_autoResetGetUsers As New System.Threading.AutoResetEvent(False)
    Public Event updateStatus(ByVal sender As Object, ByVal users As String)
    ''' <summary>
    ''' Defaults used until the group's passcode rules arrive and replace them.
    ''' </summary>
    Private maxLength As Integer = 8
    Private minLength As Integer = 4
    Private selectedLength As Integer = 4
    ''' <summary>
    ''' User IDs checked in userList. The list is not cleared when the group changes, so a selection
    ''' can span several groups.
    ''' </summary>
    Private listOfSelectedUsers As New List(Of String)
    Private UniquePasscode As Boolean = False
    ''' <summary>
    ''' Set only by a reset run and cleared whenever the reset tab is rebuilt, so an export always
    ''' follows a reset of the rows currently shown.
    ''' </summary>
    Private exportToolTip As System.Windows.Forms.ToolTip
    Private resetRun As Boolean = False
    ''' <summary>
    ''' Marks a resetList row whose server answer has not yet been written.
    ''' </summary>
    Private Const ResetAwaited As String = "Awaiting the Server's Answer."
    Private Shared ReadOnly m_rng As New System.Security.Cryptography.RNGCryptoServiceProvider()

    Public Sub New(ByVal sid As String, ByVal dom As String, ByVal gid As String, ByVal isEnt As Boolean, ByVal bw As Interop.OCI.Client)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        serviceProviderId = sid
        domain = dom
        isEnterprise = isEnt
        broadworks = bw

        exportToolTip = New System.Windows.Forms.ToolTip
        exportToolTip.SetToolTip(exportIcon, "Export Results to CSV")

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Drops the client references, shows the login form and then closes it, and disposes this
    ''' form. Any exception raised during this is swallowed so the close still goes ahead.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            broadworks = Nothing
            frmLogin.broadworks = Nothing
            frmLogin.Visible = True
            frmLogin.Close()

            Dispose()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The answer arrives as GroupGetListInServiceProviderResponse, which fills the group list.
        broadworks.GroupGetListInServiceProviderRequest(serviceProviderId)

        Me.Text = "Enterprise: " & serviceProviderId & " (" & domain & ")"
    End Sub

    Private Sub broadworks_GroupGetListInServiceProviderResponse(sender As Object, groupTable As DataTable) Handles broadworks.GroupGetListInServiceProviderResponse
        'We call this in a new thread to avoid cross-threading exceptions and hold up our UI thread.
        Dim t As System.Threading.Thread

        t = New System.Threading.Thread(Sub() GetGroupsThread(groupTable))
        t.Start()
    End Sub

    Private Sub GetGroupsThread(ByVal groupTable As DataTable)
        Dim groupRow As DataRow
        Dim groupId As String
        Dim groupName As String

        ' Each list access goes through a helper that marshals it to the UI thread, because this
        ' method runs on its own thread.
        GetGroupsAccessClearGroupBox()

        For Each groupRow In groupTable.Rows
            groupId = groupRow("Group Id").ToString()
            groupName = groupRow("Group Name").ToString()

            m_currentGroupListItem = groupId & " - " & groupName
            GetGroupsAccessAddToGroupBox()
        Next
        ' Selecting the first group raises lstGroups_SelectedIndexChanged, which starts fetching
        ' that group's users. An empty table leaves nothing selected.
        GetGroupsAccessInitialiseGroupBox()
    End Sub

    'Make Thread Safe by invoking.  
    Private Sub GetGroupsAccessClearGroupBox()
        If (Me.InvokeRequired) Then
            Me.Invoke(New MethodInvoker(AddressOf GetGroupsAccessClearGroupBox))
        Else
            lstGroups.Items.Clear()
        End If
    End Sub

    'Make Thread Safe by invoking.
    Private Sub GetGroupsAccessAddToGroupBox()
        If (Me.InvokeRequired) Then
            Me.Invoke(New MethodInvoker(AddressOf GetGroupsAccessAddToGroupBox))
        Else
            lstGroups.Items.Add(m_currentGroupListItem)
        End If
    End Sub

    'Make Thread Safe by invoking.
    Private Sub GetGroupsAccessInitialiseGroupBox()
        If (Me.InvokeRequired) Then
            Me.Invoke(New MethodInvoker(AddressOf GetGroupsAccessInitialiseGroupBox))
        Else
            If lstGroups.Items.Count > 0 Then
                lstGroups.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub lstGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGroups.SelectedIndexChanged
        userList.Items.Clear()

        Dim currentGroupText As String
        currentGroupText = lstGroups.Text
        ' The group ID is the text before the first " - ", matching the "id - name" format built
        ' in GetGroupsThread, so an ID may itself hold a hyphen.
        Dim strings() As String = currentGroupText.Split({" - "}, StringSplitOptions.None)
        m_currentGroupID = strings(0).Trim()
        groupID = m_currentGroupID

        Dim userProgress As New ProgressForm
        userProgress.Text = "User Retrieval In Progress.."
        AddHandler userProgress.DoWork, AddressOf GetUsersWorker

        ' The dialog is modal, so this method does not return until GetUsersWorker has finished or
        ' the dialog has been closed. Cancel and Abort each get a message, and any other result
        ' shows nothing.
        Dim result As DialogResult = userProgress.ShowDialog()

        If result = Windows.Forms.DialogResult.Cancel Then
            MessageBox.Show("Operation has been cancelled")
        End If

        If result = Windows.Forms.DialogResult.Abort Then
            MessageBox.Show("Exception:" + Environment.NewLine + userProgress.Result.Error.Message)
        End If
    End Sub

    Private Sub GetUsersWorker(ByVal sender As ProgressForm, ByVal e As System.ComponentModel.DoWorkEventArgs)
        m_UserGetListInGroupRequestInProcess = True
        ' Waits until the response has filled the list, at most 500 ms, then returns and lets the
        ' progress dialog close either way.
        broadworks.UserGetListInGroupRequest(serviceProviderId, m_currentGroupID)

        'wait for the event to happen, if it does not happen in 1/2 sec then go on
        m_autoResetGetUsers.WaitOne(500)
        m_UserGetListInGroupRequestInProcess = False

    End Sub

    Private Sub broadworks_UserGetListInGroupResponse(ByVal sender As Object, userTable As DataTable) Handles broadworks.UserGetListInGroupResponse
        ' Re-enables the list in case an earlier 4003 error disabled it for another group.
        userList.Enabled = True

        Dim userRow As DataRow
        Dim listitem As ListViewItem

        For Each userRow In userTable.Rows
            listitem = New ListViewItem(userRow("User Id").ToString())
            listitem.SubItems.Add(userRow("Last Name"))
            listitem.SubItems.Add(userRow("First Name"))
            listitem.SubItems.Add(userRow("Phone Number"))
            ' Setting Checked before the item is added does not raise ItemCheck, so
            ' listOfSelectedUsers gets no duplicate entry. Users who were selected earlier show up
            ' checked again.
            If listOfSelectedUsers.Contains(userRow("User Id").ToString()) Then
                listitem.Checked = True
            End If
            userList.Items.Add(listitem)
        Next

        userList.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        'Can be refactored into Passcode tab
        broadworks.GroupPortalPasscodeRulesGetRequest19(serviceProviderId, groupID)
        ' Raise posts the status update to the UI thread when needed. Set comes last so the
        ' waiting worker is released only after the list is filled and the rules request has been
        ' sent.
        Raise(updateStatusEvent, New Object() {Me, userTable.Rows.Count.ToString()})
        m_autoResetGetUsers.Set()

    End Sub

    Private Sub broadworks_AppError(ByVal sender As Object, ByVal strType As String, ByVal strReason As String) Handles broadworks.AppError
        ' Only this exact reason text disables the list. Every error, whatever its reason, is also
        ' written into the first reset row still awaiting an answer.
        If strReason = "[Error 4003] Unauthorized request: UserGetListInGroupRequest" Then
            userList.Enabled = False
            status.Text = "Login Not Authorised to View This Group"
        End If
        SetNextResetResult("Passcode Not Set. " & strReason)
    End Sub

    Private Sub frmMain_updateStatus(ByVal sender As Object, ByVal users As String) Handles MyClass.updateStatus
        status.Text = "Group Loaded Successfully. " & users & " Users Found."
    End Sub

    ''' <summary>
    ''' For each handler whose target is a control that needs marshalling, the call is queued with
    ''' BeginInvoke and not awaited. Any other handler is called directly on the current thread.
    ''' </summary>
    Private Sub Raise(ByVal [event] As [Delegate], ByVal data() As Object)
        If [event] IsNot Nothing Then
            For Each handler As [Delegate] In [event].GetInvocationList()
                Dim synch As ComponentModel.ISynchronizeInvoke = _
                                CType(handler.Target, ComponentModel.ISynchronizeInvoke)
                If synch IsNot Nothing AndAlso synch.InvokeRequired Then
                    synch.BeginInvoke(handler, data)
                Else
                    handler.DynamicInvoke(data)
                End If
            Next
        End If
    End Sub


    Private Sub userList_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles userList.ItemCheck
        ' NewValue is the state about to be applied, so the selection list and the count update
        ' before the item's Checked changes. The Contains checks keep each ID in the list once.
        If e.NewValue = CheckState.Checked Then
            If Not listOfSelectedUsers.Contains(userList.Items(e.Index).Text) Then
                listOfSelectedUsers.Add(userList.Items(e.Index).Text)
            End If
            status.Text = listOfSelectedUsers.Count & " Users Selected."
        End If
        If e.NewValue = CheckState.Unchecked Then
            If listOfSelectedUsers.Contains(userList.Items(e.Index).Text) Then
                listOfSelectedUsers.Remove(userList.Items(e.Index).Text)
            End If
            status.Text = listOfSelectedUsers.Count & " Users Selected."
        End If
    End Sub

    Private Sub lnkSelectAll_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSelectAll.LinkClicked
        ' Each change raises ItemCheck, which adds the user to listOfSelectedUsers.
        For Each item As ListViewItem In userList.Items
            item.Checked = True
        Next

    End Sub

    Private Sub btnUsersNext_Click(sender As Object, e As EventArgs) Handles btnUsersNext.Click
        If listOfSelectedUsers.Count = 0 Then
            MsgBox("Please select users first.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Select Users")
            tabControl1.SelectTab(tabUsers)
            Exit Sub
        Else
            tabControl1.SelectTab(tabPasscode)
        End If

    End Sub

    Private Sub lnkGeneratePasscode_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGeneratePasscode.LinkClicked
        lblPassCode.Text = GeneratePasscode(selectedLength)
        ' A fresh shared code switches tabReset_Enter back to giving every user this one code.
        UniquePasscode = False
    End Sub

    Private Sub broadworks_GroupPortalPasscodeRulesGetResponse19(sender As Object, minCodeLength As Integer, maxCodeLength As Integer) Handles broadworks.GroupPortalPasscodeRulesGetResponse19

        cmbPasscode.DropDownItems.Clear()
        maxLength = maxCodeLength
        minLength = minCodeLength
        ' For example, rules of 6 to 8 list 6, 7 and 8, and a selectedLength of 4 is raised to 6.
        For i = minLength To maxLength
            cmbPasscode.DropDownItems.Add(CStr(i))
        Next
        ' Shows the current selectedLength, which starts at 4 and is brought within the group's
        ' range.
        selectedLength = Math.Max(minLength, Math.Min(maxLength, selectedLength))
        cmbPasscode.Text = selectedLength
    End Sub
    Private Sub cmbPasscode_DropDownItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmbPasscode.DropDownItemClicked
        ' Menu items are made from integers in the rules handler, so the text always converts.
        selectedLength = CInt(e.ClickedItem.Text)
        cmbPasscode.Text = e.ClickedItem.Text
    End Sub
    ''' <summary>
    ''' Builds a passcode of distinct digits: a digit already used is drawn again. Only the nine
    ''' digits 0 to 8 can appear, so once all nine are used the used set starts again from the
    ''' last digit: a longer passcode repeats digits, never the one just before. A length of 4
    ''' might give "3071".
    ''' </summary>
    Private Function GeneratePasscode(passcodeLength As Integer)
        System.Threading.Thread.Sleep(20)
        Dim passcode As String = ""
        Dim currentPosition As New ArrayList
        For i = 1 To passcodeLength 'Note being used as a position here.
            Dim nextPosition As Integer
            ' Keeping only the last digit lets the tenth digit of a 10-digit code be anything but
            ' the ninth.
            If currentPosition.Count = 9 Then currentPosition.RemoveRange(0, 8)
            nextPosition = NextRandomDigit() 'Random digit between 0 and 8
            ' For the first digit the draw above is kept. For later digits that draw is discarded,
            ' and new draws repeat until one is not in the set.
            If currentPosition.Count > 0 Then
                Dim retry As Boolean = True
                Do While retry = True 'Until contains original value
                    nextPosition = NextRandomDigit()
                    If Not currentPosition.Contains(nextPosition) Then
                        retry = False
                    End If
                Loop
            End If
            currentPosition.Add(nextPosition)
            passcode = passcode + nextPosition.ToString
        Next
        Return passcode
    End Function

    Private Function NextRandomDigit() As Integer
        Dim buffer(0) As Byte
        Do
            m_rng.GetBytes(buffer)
        Loop While buffer(0) >= 252
        Return buffer(0) Mod 9
    End Function

    Private Sub btnPasscodeNext_Click(sender As Object, e As EventArgs) Handles btnPasscodeNext.Click
        ' "****" is the label's text before any code has been generated.
        If Not lblPassCode.Text = "****" Then
            tabControl1.SelectTab(tabReset)
        Else
            MsgBox("Please Generate a Passcode.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Generate Passcode")
        End If
    End Sub

    Private Sub lnkDeselectAll_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDeselectAll.LinkClicked
        For Each item As ListViewItem In userList.Items
            item.Checked = False
        Next
    End Sub

    Private Sub lnkResetPasscode_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkResetPasscode.LinkClicked
        For Each item As ListViewItem In resetList.Items
            ' The row shows the server's answer when it arrives; answers come in the order sent.
            item.SubItems(2).Text = ResetAwaited
            ' Sends one request per row using the row's user ID and passcode column. Each answer
            ' later replaces the first ResetAwaited status found.
            broadworks.UserPortalPasscodeModifyRequest(item.Text, item.SubItems(1).Text)
        Next
        resetRun = True
    End Sub

    Private Sub broadworks_UserPortalPasscodeModifyRequestResponse(ByVal sender As Object) Handles broadworks.UserPortalPasscodeModifyRequestResponse
        SetNextResetResult("Passcode Set Successfully.")
    End Sub

    ''' <summary>
    ''' Writes the server's answer into the first row still awaiting one.
    ''' </summary>
    Private Sub SetNextResetResult(ByVal result As String)
        For Each item As ListViewItem In resetList.Items
            If item.SubItems(2).Text = ResetAwaited Then
                item.SubItems(2).Text = result
                Exit Sub
            End If
        Next
    End Sub

    Private Sub tabReset_Enter(sender As Object, e As EventArgs) Handles tabReset.Enter
        ' Rows are rebuilt on every entry to the tab, which discards earlier results and
        ' passcodes.
        resetList.Items.Clear()
        resetRun = False
        If listOfSelectedUsers.Count = 0 Then
            MsgBox("Please select users first.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Select Users")
            tabControl1.SelectTab(tabUsers)
        Else
            If UniquePasscode = True Then
                For Each user As String In listOfSelectedUsers
                    Dim listItem As New ListViewItem(user)
                    ' Each user gets their own code, with its length taken from the text shown in
                    ' cmbPasscode, which is converted to an integer.
                    listItem.SubItems.Add(GeneratePasscode(cmbPasscode.Text))
                    listItem.SubItems.Add("Click 'Reset Passcode' to set New Password.")
                    resetList.Items.Add(listItem)
                Next
            Else
                If lblPassCode.Text = "****" Then
                    MsgBox("Please Generate a Passcode.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Generate Passcode")
                    ' Sends the user back to generate a code and leaves resetList empty.
                    tabControl1.SelectTab(tabPasscode)
                Else
                    For Each user As String In listOfSelectedUsers
                        Dim listitem As New ListViewItem(user)
                        listitem.SubItems.Add(lblPassCode.Text)
                        listitem.SubItems.Add("Click 'Reset Passcode' to set New Password.")
                        resetList.Items.Add(listitem)
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub exportIcon_Click(sender As Object, e As EventArgs) Handles exportIcon.Click

        If resetRun = True Then
            If resetList.Items.Count > 0 Then
                Dim Save_File_Dialog As New SaveFileDialog
                Save_File_Dialog.Filter = "Comma Separated Values (*.csv)|*.csv"
                If Save_File_Dialog.ShowDialog() = DialogResult.OK Then
                    If ExportListViewToCSV(Save_File_Dialog.FileName, resetList) = True Then
                        MsgBox("Results Exported to " & Save_File_Dialog.FileName, MsgBoxStyle.Information, "Export Successful")
                    Else
                        MsgBox("Could not save file. Do you have permission to save in this location?", MsgBoxStyle.Exclamation, "Export Error")
                    End If
                End If
            Else
                MsgBox("No reset data is available to export. Please select users and reset passcodes first.", MsgBoxStyle.Information, "No Results to Export.")
            End If
        Else
            MsgBox("Please click 'Reset Passcode' to run tool before exporting results.", MsgBoxStyle.Information, "Tool not yet started")
        End If
    End Sub

    Public Function ExportListViewToCSV(ByVal filename As String, ByVal lv As ListView) As Boolean
        Try
            ' The file is overwritten if it exists. Any failure, including one part way through
            ' writing, returns False.
            Dim sw As IO.StreamWriter = New IO.StreamWriter(filename)

            For i As Integer = 0 To lv.Columns.Count - 1
                ' Each field is quoted with its inner quotes doubled and is followed by a comma,
                ' even the last one. For example, the text a"b is written as "a""b",.
                sw.Write(Chr(34) & lv.Columns(i).Text.Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34) & ",")
            Next
            sw.WriteLine()

            For i As Integer = 0 To lv.Items.Count - 1
                For j As Integer = 0 To lv.Columns.Count - 1
                    ' Reads one subitem per column, so each row must have at least as many
                    ' subitems as the list has columns.
                    sw.Write(Chr(34) & lv.Items(i).SubItems(j).Text.Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34) & ",")
                Next
                sw.WriteLine()
            Next
            sw.Close()
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Private Sub lnkUniquePasscodes_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUniquePasscodes.LinkClicked
        UniquePasscode = True
        ' Switching tabs raises tabReset_Enter, which builds one code per user because the flag is
        ' set first.
        tabControl1.SelectTab(tabReset)
    End Sub
End Class
