''' <summary>
''' Four states, from idle with no file opened (0) through file opened (3); zero is the enum
''' default, so an unset status means idle.
''' </summary>
Public Enum ActionStatusEnum
    IdleWithoutFileOpened = 0
    FileBeingCreated = 1
    FileBeingOpened = 2
    FileOpened = 3
End Enum
