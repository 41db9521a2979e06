' Two enums give a trigger's firing event (delete, update, insert) and its timing (after or
' before).
Namespace Database.Base


    Public Enum TriggerEvent
        [Delete]
        [Update]
        [Insert]
    End Enum
    Public Enum TriggerType
        [After]
        [Before]
    End Enum


End Namespace
