Partial Public Class frmUsers

    Friend WithEvents tabUsers, tabUserImageAndFP As New TabControl
    Friend WithEvents tabUserEdit, tabUserImage, tabUserFinger As New TabPage
    Friend WithEvents flpUser, flpUserImage, flpUserFinger As New FlowLayoutPanel
    Friend WithEvents lblFirstName, lblLastName, lblUserRole, lblUserCurrentZoneTimestamp, lblUserBadgeCount As New Label
    Friend WithEvents txtFirstName, txtLastName, txtLogin, txtPassword, txtPassword2, txtEmpHostName, txtFp1ID As New TextBox
    Friend WithEvents cboRoles, cboUserGroup, cboUserTimezone, cboUserZone, cboCurrentZone, cboCompanies, cboUserWatchList,
                      cboUserClientSettings As New ComboBox
    Friend WithEvents lstUserGroups As New ListBox
    Friend WithEvents dtpUserStartDate, dtpUserEndDate As New DateTimePicker
    Friend WithEvents MonthCalendarSelector As New MonthCalendar
    Friend WithEvents chkUserAlertsOnDataManager, chkUserAlertsOnMuster, chkUserAlertsOnRFID As New CheckBox
    Friend WithEvents dgvBadges, dgvUsersZones, dgvUsersTimezones, dgvUserNTIDs As New DataGridView
    Friend WithEvents pnlImageCapture As New Panel
    Friend WithEvents picEmp, picFP1 As New PictureBox
    Friend WithEvents btnPrevFP, btnNextFP, btnEnroll, btnVerify, btnDeleteFp As New Button

    Private Sub InitializeComponent()
        Me.lblFirstName.Text = "First Name"
        Me.lblLastName.Text = "Last Name"
        Me.lblUserRole.Text = "Role"
        Me.lblUserCurrentZoneTimestamp.AutoSize = True
        Me.lblUserCurrentZoneTimestamp.Text = "Zone"
        Me.lblUserBadgeCount.Text = "Badges: 0"
        Me.dtpUserStartDate.Format = DateTimePickerFormat.Custom
        Me.dtpUserStartDate.ShowCheckBox = True
        Me.dtpUserEndDate.Format = DateTimePickerFormat.Custom
        Me.dtpUserEndDate.ShowCheckBox = True
        Me.chkUserAlertsOnDataManager.AutoSize = True
        Me.chkUserAlertsOnDataManager.Text = "Alerts on Data Manager"
        Me.chkUserAlertsOnMuster.AutoSize = True
        Me.chkUserAlertsOnMuster.Text = "Alerts on Muster"
        Me.chkUserAlertsOnRFID.AutoSize = True
        Me.chkUserAlertsOnRFID.Text = "Alerts on RFID"
        Me.picEmp.Size = New Size(160, 160)
        Me.pnlImageCapture.Visible = False
        Me.btnPrevFP.Text = "<"
        Me.btnNextFP.Text = ">"
        Me.btnEnroll.Text = "Enroll"
        Me.btnVerify.Text = "Verify"
        Me.btnDeleteFp.Text = "Delete"
        Me.flpUserImage.Dock = DockStyle.Fill
        Me.flpUserImage.Controls.AddRange(New Control() {Me.picEmp, Me.pnlImageCapture})
        Me.flpUserFinger.Dock = DockStyle.Fill
        Me.flpUserFinger.Controls.AddRange(New Control() {Me.picFP1, Me.txtFp1ID, Me.btnPrevFP, Me.btnNextFP, Me.btnEnroll,
                                                          Me.btnVerify, Me.btnDeleteFp})
        Me.tabUserImage.Text = "Image"
        Me.tabUserImage.Controls.Add(Me.flpUserImage)
        Me.tabUserFinger.Text = "FP"
        Me.tabUserFinger.Controls.Add(Me.flpUserFinger)
        Me.tabUserImageAndFP.Size = New Size(260, 230)
        Me.tabUserImageAndFP.Controls.AddRange(New Control() {Me.tabUserImage, Me.tabUserFinger})
        Me.flpUser.Dock = DockStyle.Fill
        Me.flpUser.AutoScroll = True
        Me.flpUser.Controls.AddRange(New Control() {Me.lblFirstName, Me.txtFirstName, Me.lblLastName, Me.txtLastName,
                                                    Me.lblUserRole, Me.cboRoles, Me.txtLogin, Me.txtPassword, Me.txtPassword2,
                                                    Me.txtEmpHostName, Me.cboCompanies, Me.cboUserWatchList, Me.cboUserClientSettings,
                                                    Me.cboUserGroup, Me.lstUserGroups, Me.cboUserTimezone, Me.cboUserZone,
                                                    Me.cboCurrentZone, Me.lblUserCurrentZoneTimestamp, Me.dtpUserStartDate,
                                                    Me.dtpUserEndDate, Me.MonthCalendarSelector, Me.chkUserAlertsOnDataManager,
                                                    Me.chkUserAlertsOnMuster, Me.chkUserAlertsOnRFID, Me.dgvBadges, Me.lblUserBadgeCount,
                                                    Me.dgvUsersZones, Me.dgvUsersTimezones, Me.dgvUserNTIDs, Me.tabUserImageAndFP})
        Me.tabUserEdit.Controls.Add(Me.flpUser)
        Me.tabUsers.Dock = DockStyle.Fill
        Me.tabUsers.Controls.Add(Me.tabUserEdit)
        Me.ClientSize = New Size(1000, 640)
        Me.Controls.Add(Me.tabUsers)
        Me.Text = "Users"
    End Sub

End Class
