''' <summary>
''' Key handles. The base keys are stored with these values as their IDs, so a base key can be
''' passed wherever a key ID is taken. NullKey (NONE) is the ID OpenKey gives for a missing key.
''' </summary>
Public Enum RegKeyEnum
    NullKey = 0
    NONE = NullKey
    LocalMachine = 1
    CurrentUser = 2
    ReservedKey1 = 3
    ReservedKey2 = 4
    ReservedKey3 = 5
    ReservedKey4 = 6
    ReservedKey5 = 7
    ReservedKey6 = 8
    ReservedKey7 = 9
    ReservedKey8 = 10
    HKEY_CURRENT_USER = CurrentUser
    HKEY_CURRENT_CONFIG = CurrentUser
End Enum

''' <summary>
''' The type decides how SetValue writes a value and GetValue reads it back. The REG_* names are
''' aliases; REG_BINARY is numeric, since callers store numbers and Booleans under it.
''' </summary>
Public Enum RegDataTypeEnum
    None = 0
    Text = 1
    Int32 = 2
    UInt32 = 3
    [Single] = 4
    [Double] = 5
    Binary = 6
    [String] = Text
    REG_SZ = Text
    REG_DWORD = Int32
    REG_BINARY = UInt32
End Enum
