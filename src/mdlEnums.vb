' The program's own small enums, named by its files (reader sync, settings, icons, licence requests, schema update 66).
Module mdlEnums
    ' NO_ACTION: a free sync semaphore (= device_sync.not_initialized); SYNC_FAIL is compared with the
    ' reader icon, and records/users are synced only on the green one (= device_state_icon.conn_ok).
    Public Enum BIO_ACTION_ENUM As Integer
        NO_ACTION = device_sync.not_initialized
        SYNC_FAIL = device_state_icon.conn_ok
    End Enum
    Public Enum ce_setting As Integer
        mod_paga = 6 'Settings row AvvisiPag
    End Enum
    Public Enum userAbb As Integer
        anagr = 9 'userAbbIco 9 User generico
    End Enum
    ' Licence-key type codes sent to the licence server as "key_type": the server's numbers cannot be
    ' derived from the program, so these are plain 0, 1, 2 in declaration order.
    Public Enum key_type As Integer
        PRINCIPALE = 0
        PRO = 1
        guid_sl = 2
    End Enum
End Module

' Lettori.Tipo and Lettori.Mode numbers of the revision-66 remap (mdlUpdates). Constants, not enums,
' because the SQL is built by string interpolation, which would print an enum member's name.
Friend NotInheritable Class My_Vars
    Friend NotInheritable Class Dev_type
        Friend Const M3 As Integer = 10, P955 As Integer = 6, M6 As Integer = 7, M6Pro As Integer = 9, NetSDK As Integer = 16
    End Class
    Friend NotInheritable Class Mode
        Friend Const IN_OUT As Integer = 2, IN_ONLY As Integer = 3
    End Class
End Class
