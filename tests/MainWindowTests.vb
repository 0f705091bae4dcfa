Imports PasscoderesetTool

''' <summary>
''' Drives the main form against the server reached through StandIn.ConnectOci. Controls are found
''' through UI.Field by their field names, so renaming a control on the form breaks these tests.
''' </summary>
Public Class MainWindowTests

    Private Shared Function OpenMain() As frmMain
        Dim main As New frmMain(StandIn.ServiceProviderId, "velmelix.test", "", True, StandIn.ConnectOci())
        main.Show()
        Dim users As ListView = UI.Field(Of ListView)(main, "userList")
        ' Each test starts only after the first group's three users are listed and no ProgressForm
        ' is left open. Without the ProgressForm check, a test could click while the first load is
        ' still running.
        Assert.True(UI.WaitFor(Function() users.Items.Count = 3 AndAlso Not Application.OpenForms.OfType(Of ProgressForm)().Any()))
        Return main
    End Function

    <Fact>
    Public Sub OpeningListsTheGroupsAndTheFirstGroupsUsers()
        Using main As frmMain = OpenMain()
            Dim groups As ListBox = UI.Field(Of ListBox)(main, "lstGroups")
            ' Each group entry reads as its ID, a hyphen and its name, in the order the server
            ' lists them.
            Assert.Equal({"Sales - Sales Team", "Board - Board Room", "Help-Desk - Help Desk"}, groups.Items.Cast(Of String)().ToArray())
            Dim users As ListView = UI.Field(Of ListView)(main, "userList")
            Assert.Equal("alice@velmelix.test", users.Items(0).Text)
            ' After the user ID, the next three columns hold last name, first name and phone
            ' number.
            Assert.Equal({"Archer", "Alice", "5550101"}, {users.Items(0).SubItems(1).Text, users.Items(0).SubItems(2).Text, users.Items(0).SubItems(3).Text})
            Assert.True(UI.WaitFor(Function() UI.Field(Of ToolStripStatusLabel)(main, "status").Text = "Group Loaded Successfully. 3 Users Found."))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAGroupTheAdministratorMayNotViewSaysSo()
        Using main As frmMain = OpenMain()
            ' Setting SelectedIndex fires the selection change, which loads that group. Index 1 is
            ' the group this login may not view.
            UI.Field(Of ListBox)(main, "lstGroups").SelectedIndex = 1
            Dim status As ToolStripStatusLabel = UI.Field(Of ToolStripStatusLabel)(main, "status")
            Assert.True(UI.WaitFor(Function() status.Text = "Login Not Authorised to View This Group"), status.Text)
            ' A refused group leaves the user list disabled and emptied, not showing the earlier
            ' group's users.
            Assert.False(UI.Field(Of ListView)(main, "userList").Enabled)
            Assert.Empty(UI.Field(Of ListView)(main, "userList").Items)
        End Using
    End Sub

    <Fact>
    Public Sub SelectAllAndDeselectAllTickEveryUser()
        Using main As frmMain = OpenMain()
            Dim users As ListView = UI.Field(Of ListView)(main, "userList")
            UI.ClickLink(main, "lnkSelectAll")
            Assert.True(users.Items.Cast(Of ListViewItem)().All(Function(i) i.Checked))
            ' The status line counts ticked users, so it goes from 3 here to 0 after deselecting.
            Assert.Equal("3 Users Selected.", UI.Field(Of ToolStripStatusLabel)(main, "status").Text)
            UI.ClickLink(main, "lnkDeselectAll")
            Assert.False(users.Items.Cast(Of ListViewItem)().Any(Function(i) i.Checked))
            Assert.Equal("0 Users Selected.", UI.Field(Of ToolStripStatusLabel)(main, "status").Text)
        End Using
    End Sub

    <Fact>
    Public Sub NextRefusesWithNoUserTicked()
        Using main As frmMain = OpenMain()
            Dim tabs As TabControl = UI.Field(Of TabControl)(main, "tabControl1")
            ' UI.MessagesShown returns the text of messages shown during the click. An empty
            ' string means no message was shown.
            Dim shown As String = UI.MessagesShown(Sub() UI.Field(Of Button)(main, "btnUsersNext").PerformClick())
            Assert.Contains("Please select users first.", shown)
            Assert.Equal(0, tabs.SelectedIndex)
            UI.Field(Of ListView)(main, "userList").Items(1).Checked = True
            ' With one user ticked, Next shows no message and moves on to the second tab, index 1.
            Assert.Equal("", UI.MessagesShown(Sub() UI.Field(Of Button)(main, "btnUsersNext").PerformClick()))
            Assert.Equal(1, tabs.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub TheLengthListFollowsTheGroupsPasscodeRules()
        Using main As frmMain = OpenMain()
            Dim lengths As ToolStripSplitButton = UI.Field(Of ToolStripSplitButton)(main, "cmbPasscode")
            ' The first group allows passcodes of 4 to 6 digits, so the list has three entries and
            ' starts at the smallest.
            Assert.True(UI.WaitFor(Function() lengths.DropDownItems.Count = 3))
            Assert.Equal({"4", "5", "6"}, lengths.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text).ToArray())
            Assert.Equal("4", lengths.Text)

            ' A group whose ID holds a hyphen, and whose passcodes take 6 to 12 digits.
            UI.Field(Of ListBox)(main, "lstGroups").SelectedIndex = 2
            Dim users As ListView = UI.Field(Of ListView)(main, "userList")
            ' Both lists reload for the new group, so the test waits for both. Lengths 6 to 12
            ' give seven entries.
            Assert.True(UI.WaitFor(Function() users.Items.Count = 1 AndAlso lengths.DropDownItems.Count = 7))
            Assert.Equal("henry@velmelix.test", users.Items(0).Text)
            Assert.Equal("6", lengths.Text)
            ' Index 6 is the last entry, a length of 12.
            lengths.DropDownItems(6).PerformClick()
            UI.ClickLink(main, "lnkGeneratePasscode")
            Dim passcode As String = UI.Field(Of Label)(main, "lblPassCode").Text
            Assert.Matches("^[0-8]{12}$", passcode)
            ' The backreference rejects a digit that directly repeats the one before it. For
            ' example, "3345..." fails on "33".
            Assert.DoesNotMatch("(.)\1", passcode)
        End Using
    End Sub

    ''' <summary>
    ''' Ticks Alice and Carol and moves to the passcode tab.
    ''' </summary>
    Private Shared Function OpenWithTwoUsersTicked() As frmMain
        Dim main As frmMain = OpenMain()
        Dim users As ListView = UI.Field(Of ListView)(main, "userList")
        users.Items(0).Checked = True
        users.Items(2).Checked = True
        UI.Field(Of Button)(main, "btnUsersNext").PerformClick()
        ' Moving to the passcode tab loads the group's length list, so the test waits for its
        ' three entries before going on.
        Assert.True(UI.WaitFor(Function() UI.Field(Of ToolStripSplitButton)(main, "cmbPasscode").DropDownItems.Count = 3))
        Return main
    End Function

    ''' <summary>
    ''' Returns each reset row's cell texts: user ID at index 0, passcode at 1 and result at 2.
    ''' </summary>
    Private Shared Function ResetRows(ByVal main As frmMain) As String()()
        Return UI.Field(Of ListView)(main, "resetList").Items.Cast(Of ListViewItem)().
            Select(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()).ToArray()
    End Function

    <Fact>
    Public Sub OneSharedPasscodeGoesToEveryTickedUser()
        Using main As frmMain = OpenWithTwoUsersTicked()
            UI.ClickLink(main, "lnkGeneratePasscode")
            Dim passcode As String = UI.Field(Of Label)(main, "lblPassCode").Text
            Assert.Matches("^[0-8]{4}$", passcode)
            ' A Distinct count of 4 on a four-digit code means no digit appears twice.
            Assert.Equal(4, passcode.Distinct().Count())
            UI.Field(Of Button)(main, "btnPasscodeNext").PerformClick()
            Assert.Equal(2, UI.Field(Of TabControl)(main, "tabControl1").SelectedIndex)
            Dim rows As String()() = ResetRows(main)
            Assert.Equal({"alice@velmelix.test", "carol@velmelix.test"}, rows.Select(Function(r) r(0)).ToArray())
            ' Every ticked user gets the same shared passcode.
            Assert.All(rows, Sub(r) Assert.Equal(passcode, r(1)))
        End Using
    End Sub

    <Fact>
    Public Sub AUniquePasscodeOfTheChosenLengthGoesToEachUser()
        Using main As frmMain = OpenWithTwoUsersTicked()
            Dim lengths As ToolStripSplitButton = UI.Field(Of ToolStripSplitButton)(main, "cmbPasscode")
            ' In the list 4, 5, 6, index 2 is the six-digit length.
            lengths.DropDownItems(2).PerformClick()
            Assert.Equal("6", lengths.Text)
            UI.ClickLink(main, "lnkUniquePasscodes")
            Dim rows As String()() = ResetRows(main)
            Assert.Equal(2, rows.Length)
            ' Only the length and digits of each passcode are checked here, not whether the two
            ' passcodes differ.
            Assert.All(rows, Sub(r) Assert.Matches("^[0-8]{6}$", r(1)))
        End Using
    End Sub

    <Fact>
    Public Sub ResetSendsEachUsersPasscodeToTheServer()
        Using main As frmMain = OpenWithTwoUsersTicked()
            UI.ClickLink(main, "lnkUniquePasscodes")
            ' One "userId passcode" line is expected per row, in row order.
            Dim expected As String() = ResetRows(main).Select(Function(r) r(0) & " " & r(1)).ToArray()
            Dim printed As New IO.StringWriter
            Dim console As IO.TextWriter = System.Console.Out
            ' Console.Out is shared by every test. The assembly-wide setting runs tests one at a
            ' time, and the Finally below always puts the old writer back.
            System.Console.SetOut(printed)
            Try
                UI.ClickLink(main, "lnkResetPasscode")
                ' Splitting on LF alone leaves any CR at the line ends, which is why the lines are
                ' trimmed before comparing.
                Assert.True(UI.WaitFor(Function() printed.ToString().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length = 2))
            Finally
                System.Console.SetOut(console)
            End Try
            Assert.Equal(expected, printed.ToString().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Trim()).ToArray())
            Assert.True(UI.WaitFor(Function() ResetRows(main).All(Function(r) r(2) = "Passcode Set Successfully.")))
        End Using
    End Sub

    <Fact>
    Public Sub APasscodeTheServerRefusesIsShownAsNotSet()
        Using main As frmMain = OpenWithTwoUsersTicked()
            ' The shared four-digit code is generated while the first group is shown, then a third
            ' user from the group at index 2 is ticked. The reset list therefore ends with three
            ' rows.
            UI.ClickLink(main, "lnkGeneratePasscode")
            ' Henry's group takes six digits or more, so the server refuses the shared four-digit code for him.
            UI.Field(Of ListBox)(main, "lstGroups").SelectedIndex = 2
            Dim users As ListView = UI.Field(Of ListView)(main, "userList")
            Assert.True(UI.WaitFor(Function() users.Items.Count = 1))
            users.Items(0).Checked = True
            UI.Field(Of Button)(main, "btnPasscodeNext").PerformClick()
            UI.ClickLink(main, "lnkResetPasscode")
            ' Every result starting with "Passcode" means each reply has arrived, whether it
            ' succeeded or failed.
            Assert.True(UI.WaitFor(Function() ResetRows(main).All(Function(r) r(2).StartsWith("Passcode"))))
            Assert.Equal({"Passcode Set Successfully.", "Passcode Set Successfully.", "Passcode Not Set. [Error 4905] Passcode does not meet the group's passcode rules"},
                         ResetRows(main).Select(Function(r) r(2)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ExportIsRefusedBeforeAResetAndWritesTheCsvAfterIt()
        Using main As frmMain = OpenWithTwoUsersTicked()
            UI.ClickLink(main, "lnkUniquePasscodes")
            Dim exportIcon As PictureBox = UI.Field(Of PictureBox)(main, "exportIcon")
            ' A PictureBox has no PerformClick, so its protected OnClick is called through
            ' reflection to raise Click.
            Dim click As Action = Sub() GetType(Control).GetMethod("OnClick", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(exportIcon, {EventArgs.Empty})
            ' Export before any reset only shows this reminder.
            Assert.Contains("Please click 'Reset Passcode' to run tool before exporting results.", UI.MessagesShown(click))

            UI.ClickLink(main, "lnkResetPasscode")
            Assert.True(UI.WaitFor(Function() ResetRows(main).All(Function(r) r(2) = "Passcode Set Successfully.")))
            ' The "N" format gives 32 hex digits without hyphens, so each run gets a fresh file
            ' name in the temp folder.
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
            Assert.Contains("Results Exported to " & file, UI.MessagesShown(Sub() UI.SaveAs(file, click)))
            Dim rows As String()() = ResetRows(main)
            ' The header comes first, then one line per row, each field quoted and each line
            ' ending in a comma.
            Assert.Equal({"""User ID"",""Passcode"",""Result"",",
                          """" & rows(0)(0) & """,""" & rows(0)(1) & """,""Passcode Set Successfully."",",
                          """" & rows(1)(0) & """,""" & rows(1)(1) & """,""Passcode Set Successfully."","}, IO.File.ReadAllLines(file))
            IO.File.Delete(file)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheMainWindowClosesTheStartupForm()
        ' No Using block here, because closing the form is itself what is tested, and it must
        ' leave the form disposed with no form open.
        Dim main As frmMain = OpenMain()
        main.Close()
        Assert.True(UI.WaitFor(Function() Application.OpenForms.Count = 0))
        Assert.True(main.IsDisposed)
    End Sub

End Class
