Namespace Global.Ralvaria.Models

    ' A record of the records service. Records are soft-deleted: deleted_at is set instead.
    Public Class BaseData
        ''' <summary>
        ''' Badges refer to their user through this id in user_id.
        ''' </summary>
        Public id As Integer
        Public name As String
        ''' <summary>
        ''' Nothing means the record is live; the service turns Nothing into DBNull, so criteria can
        ''' test deleted_at IS NULL.
        ''' </summary>
        Public deleted_at As Date?
    End Class

    Public Class GroupData
        Inherits BaseData
        Public is_default As Boolean
    End Class

    Public Class TimezoneData
        Inherits BaseData
    End Class

    Public Class ZoneData
        Inherits BaseData
    End Class

    Public Class RoleData
        Inherits BaseData
        ''' <summary>
        ''' Seven permission flags in one declaration; ClearFields counts the set flags to pick the
        ''' non-admin role with the fewest.
        ''' </summary>
        Public is_admin, can_add_records, can_delete_records, can_edit_records, can_enter_exit_users,
               can_login_handheld, can_view_records As Boolean
    End Class

    Public Class CompanyData
        Inherits BaseData
    End Class

    Public Class WatchListData
        Inherits BaseData
    End Class

    Public Class ClientSettingsData
        Inherits BaseData
    End Class

    Public Class BadgeData
        Inherits BaseData
        Public badge_no As String
        ''' <summary>
        ''' Matches the user record id set by SetRecordID, which PostSave uses to find the user's
        ''' badges.
        ''' </summary>
        Public user_id As Integer
    End Class

    Public Class FingerprintData
        Inherits BaseData
    End Class

    Public Module modXPEModelDataTypes
        ''' <summary>
        ''' The records service files records under these values, which number from UDF at 0 in
        ''' declaration order.
        ''' </summary>
        Public Enum ApplicationDataTypes
            UDF
            Group
            Timezone
            Zone
            Role
            BadgeType
            ClientSettings
            Company
            WatchList
            Badge
        End Enum
    End Module

End Namespace
