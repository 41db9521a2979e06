' Two enumerations naming which change fires a trigger and whether it runs before or after it.
Namespace Database.Base
Public Enum TriggerEvent
    [Delete]
    Update
    Insert
End Enum

Public Enum TriggerType
    After
    Before
End Enum
End Namespace
