Imports Ralvaria.Forms
Imports Ralvaria.Models
Imports XPressEntry
Imports XPressEntryForms

' Does the host program's part: fills the records service, joins the Users form to it and shows it.
Public Module Program

    ''' <summary>
    ''' Each call builds a new in-memory service, so every form or test gets its own records;
    ''' AddDataObjects appends, so records keep the order they are given here.
    ''' </summary>
    Public Function CreateRecordsService() As cXPEAPIService
        Dim service As New cXPEAPIService()
        ' Old Staff is a default group but soft-deleted; the tests expect it to be listed in the
        ' group picker yet left out of the defaults, which hold only Staff.
        service.AddDataObjects(ApplicationDataTypes.Group, New GroupData With {.id = 1, .name = "Staff", .is_default = True},
                               New GroupData With {.id = 2, .name = "Visitors"},
                               New GroupData With {.id = 3, .name = "Old Staff", .is_default = True, .deleted_at = #1/1/2020#})
        service.AddDataObjects(ApplicationDataTypes.Timezone, New TimezoneData With {.id = 1, .name = "Always"})
        service.AddDataObjects(ApplicationDataTypes.Zone, New ZoneData With {.id = 1, .name = "Outside"},
                               New ZoneData With {.id = 2, .name = "Plant"})
        service.AddDataObjects(ApplicationDataTypes.Role, New RoleData With {.id = 1, .name = "Administrator", .is_admin = True},
                               New RoleData With {.id = 2, .name = "Guard", .can_view_records = True, .can_enter_exit_users = True},
                               New RoleData With {.id = 3, .name = "Entrant"})
        service.AddDataObjects(ApplicationDataTypes.Company, New CompanyData With {.id = 1, .name = "Acme"})
        service.AddDataObjects(ApplicationDataTypes.WatchList, New WatchListData With {.id = 1, .name = "Escort Required"})
        service.AddDataObjects(ApplicationDataTypes.ClientSettings, New ClientSettingsData With {.id = 1, .name = "Handheld"})
        ' User 1 has three badges, but 1003 is soft-deleted, so only 1001 and 1002 reach the
        ' readers after PostSave; 2001 belongs to user 2 and is never sent for user 1.
        service.AddDataObjects(ApplicationDataTypes.Badge, New BadgeData With {.id = 1, .badge_no = "1001", .user_id = 1},
                               New BadgeData With {.id = 2, .badge_no = "1002", .user_id = 1},
                               New BadgeData With {.id = 3, .badge_no = "1003", .user_id = 1, .deleted_at = #3/1/2024#},
                               New BadgeData With {.id = 4, .badge_no = "2001", .user_id = 2})
        Return service
    End Function

    ' Creates the Users form on the service, with the settings given and its records loaded.
    Public Function OpenUsersForm(ByVal service As cXPEAPIService, ByRef sErr As String) As frmUsers
        ' Only these four settings are given; the tests show Plant turning the zone label into
        ' "Plant Entry: N/A" and Person becoming the edit tab's title.
        Dim settings As New cSettingsVariables With {.NCZone = "Plant", .NCFirstName = "Given Name", .NCLastName = "Surname", .NCUser = "Person"}
        Dim form As New frmUsers()
        ' The service must be set before LoadFormData, which reads every picker list through it,
        ' and the settings too, since LoadFormData without them returns False with an error.
        form.SetAPIService(service)
        form.UpdateSettings(settings)
        If Not form.LoadFormData(sErr) Then Console.WriteLine(sErr)
        Return form
    End Function

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the thread that runs the form loop.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        ' The literal is passed ByRef as a temporary, so any error text is lost here;
        ' OpenUsersForm has already printed it.
        Dim form = OpenUsersForm(CreateRecordsService(), "")
        ' As a host does after saving user 1, with one badge taken from the user.
        form.SetRecordID(1)
        ' Badge 1005 exists only in this list, not in the service, so the readers are told to
        ' remove 1005.
        form.DependenciesRemoved.Add(New BadgeData With {.id = 5, .badge_no = "1005", .user_id = 1})
        ' The service prints what the readers are sent; ClearFields then puts the record id back
        ' to -1 for a new user.
        form.PostSave()
        form.ClearFields()
        ' Focus only goes to a control on a visible form, so it waits for Shown.
        AddHandler form.Shown, Sub() form.SetFocus()
        Application.Run(form)
    End Sub

End Module
