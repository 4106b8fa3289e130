''' <summary>
''' Friend enum of three item kinds: keys, values, or keys and values together.
''' </summary>
Friend Enum IniItemTypeEnum
    GetKeys
    GetValues
    GetKeysAndValues
End Enum
