Imports Ralvaria.Forms
Imports Ralvaria.Models
Imports Ralvaria.Controls
Imports XPressEntry
Imports XPressEntryForms
Imports UsersForm
Imports Xunit

' Each step of the Users form, with the form joined to the records service as the example joins it.
Public Class frmUsersTests

    ''' <summary>
    ''' ItemWithID.ToString returns its text, so this gives the labels the pickers show.
    ''' </summary>
    Private Shared Function Names(ByVal items As IEnumerable) As String()
        Return items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
    End Function

    ''' <summary>
    ''' Only roles are filled, so every other lookup gets an empty list back from FindDataObjects.
    ''' </summary>
    Private Shared Function RoleService(ByVal ParamArray roles() As RoleData) As cXPEAPIService
        Dim service As New cXPEAPIService()
        service.AddDataObjects(ApplicationDataTypes.Role, roles)
        Return service
    End Function

    <Fact>
    Public Sub UpdateSettings_RelabelsOnlyTheChangedSettings()
        Dim form As New frmUsers()
        form.UpdateSettings(New cSettingsVariables With {.NCFirstName = "Given Name", .NCLastName = "Surname"})
        ' NCZone is Nothing in the first settings, so the zone label keeps its default text.
        Assert.Equal("Zone", form.lblUserCurrentZoneTimestamp.Text)
        form.UpdateSettings(New cSettingsVariables With {.NCZone = "Plant", .NCLastName = ""})
        ' A setting left Nothing keeps the earlier label, as Given Name shows, while an empty
        ' string brings back the default, as Last Name shows.
        Assert.Equal("Plant Entry: N/A", form.lblUserCurrentZoneTimestamp.Text)
        Assert.Equal("Given Name", form.lblFirstName.Text)
        Assert.Equal("Last Name", form.lblLastName.Text)
    End Sub

    <Fact>
    Public Sub LoadFormData_FillsThePickersFromTheRecordsService()
        Dim sErr As String = ""
        Dim form = Program.OpenUsersForm(Program.CreateRecordsService(), sErr)
        Assert.Equal("", sErr)
        ' Groups stay in the order they were added, and the soft-deleted Old Staff is still
        ' listed.
        Assert.Equal({"Staff", "Visitors", "Old Staff"}, Names(form.cboUserGroup.Items))
        Assert.Equal({"Always"}, Names(form.cboUserTimezone.Items))
        Assert.Equal({"Outside", "Plant"}, Names(form.cboUserZone.Items))
        Assert.Equal({"Outside", "Plant"}, Names(form.cboCurrentZone.Items))
        ' Each zone picker gets its own item objects, not shared ones.
        Assert.NotSame(form.cboUserZone.Items(1), form.cboCurrentZone.Items(1))
        Assert.Equal({"Administrator", "Guard", "Entrant"}, Names(form.cboRoles.Items))
        Assert.Equal("Guard", CType(form.cboRoles.Items(1), ItemWithIDAndObject).oObject.name)
        Assert.Equal({"Acme"}, Names(form.cboCompanies.Items))
        Assert.Equal({"Escort Required"}, Names(form.cboUserWatchList.Items))
        ' The blank first entry lets a user have no client settings.
        Assert.Equal({"", "Handheld"}, Names(form.cboUserClientSettings.Items))
        Assert.Equal("Person", form.tabUserEdit.Text)
        ' m_lstGrpDefault is private, so it is read by reflection; Old Staff is a default but
        ' deleted, which leaves only Staff.
        Dim defaults As List(Of BaseData) = GetType(frmUsers).GetField("m_lstGrpDefault",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)
        Assert.Equal({"Staff"}, defaults.Select(Function(g) g.name))
    End Sub

    <Fact>
    Public Sub LoadFormData_WithoutSettings_ReturnsFalseWithTheError()
        Dim form As New frmUsers()
        form.SetAPIService(Program.CreateRecordsService())
        Dim sErr As String = ""
        Assert.False(form.LoadFormData(sErr))
        ' Without UpdateSettings the form has no settings to load with and reports why in sErr.
        Assert.NotEqual("", sErr)
    End Sub

    <Fact>
    Public Sub ClearFields_ResetsTheFormForANewUser()
        Dim service = Program.CreateRecordsService()
        Dim form = Program.OpenUsersForm(service, "")
        form.txtFirstName.Text = "Ann"
        form.chkUserAlertsOnRFID.Checked = True
        form.cboUserZone.SelectedIndex = 1
        form.lstUserGroups.Items.Add("Staff")
        form.dtpUserStartDate.Checked = True
        form.tabUserFinger.Text = "FP 2"
        form.SetRecordID(1)
        form.ClearFields()
        ' A second call must leave the same state as the first.
        form.ClearFields()
        Assert.Equal("Entrant", form.cboRoles.Text)
        Assert.Equal("", form.txtFirstName.Text)
        Assert.False(form.chkUserAlertsOnRFID.Checked)
        Assert.Equal(-1, form.cboUserZone.SelectedIndex)
        Assert.Empty(form.lstUserGroups.Items)
        Assert.Equal("Badges: 0", form.lblUserBadgeCount.Text)
        Assert.False(form.dtpUserStartDate.Checked)
        ' A single space as the format makes the unchecked date show blank.
        Assert.Equal(" ", form.dtpUserStartDate.CustomFormat)
        Assert.Equal("FP", form.tabUserFinger.Text)
        ' The record id is back to -1, so PostSave finds no badges.
        form.PostSave()
        ' LastBadges is an empty list, not Nothing, so PostSave still notifies the readers when no
        ' record is loaded.
        Assert.Empty(service.LastBadges)
    End Sub

    <Fact>
    Public Sub ClearFields_WithoutEntrant_SelectsTheNonAdminRoleWithFewestPermissions()
        ' Admin is skipped as an admin role, Clerk has four flags set, and Viewer and Reader have
        ' two each; Viewer, listed first, is the one picked.
        Dim form = Program.OpenUsersForm(RoleService(
            New RoleData With {.id = 1, .name = "Admin", .is_admin = True},
            New RoleData With {.id = 2, .name = "Clerk", .can_add_records = True, .can_edit_records = True,
                               .can_delete_records = True, .can_view_records = True},
            New RoleData With {.id = 3, .name = "Viewer", .can_add_records = True, .can_view_records = True},
            New RoleData With {.id = 4, .name = "Reader", .can_view_records = True, .can_login_handheld = True}), "")
        form.ClearFields()
        Assert.Equal("Viewer", form.cboRoles.Text)

        form = Program.OpenUsersForm(RoleService(New RoleData With {.id = 1, .name = "Admin", .is_admin = True}), "")
        form.ClearFields()
        ' With only an admin role there is nothing to pick, so no role is selected.
        Assert.Equal(-1, form.cboRoles.SelectedIndex)
    End Sub

    <Fact>
    Public Sub SetFocus_PutsTheCursorInTheFirstName()
        Dim form = Program.OpenUsersForm(Program.CreateRecordsService(), "")
        ' The form is shown first because a hidden text box cannot take focus.
        form.Show()
        form.SetFocus()
        Assert.True(form.txtFirstName.Focused)
        form.Close()
    End Sub

    <Fact>
    Public Sub PostSave_TellsTheReadersTheUsersBadges()
        Dim service = Program.CreateRecordsService()
        Dim form = Program.OpenUsersForm(service, "")
        form.SetRecordID(1)
        form.DependenciesRemoved.Add(New BadgeData With {.id = 5, .badge_no = "1005", .user_id = 1})
        ' Only removed badges reach the readers, so the removed group is ignored and does not
        ' change the lists that are sent.
        form.DependenciesRemoved.Add(New GroupData With {.id = 2, .name = "Visitors"})
        form.PostSave()
        ' Badge 1003 is soft-deleted and 2001 belongs to user 2, so only these two are sent.
        Assert.Equal({"1001", "1002"}, service.LastBadges.Select(Function(b) b.badge_no))
        Assert.Equal({"1005"}, service.LastRemovedBadges)
    End Sub

End Class
