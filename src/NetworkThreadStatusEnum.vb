' What NetworkThread is doing, or how its last search or register ended.
Public Enum NetworkThreadStatusEnum
    Ready
    Search1
    Search2
    Search3
    SearchFinished
    SearchFailed
    RegisterSetModeIn
    RegisterSetModeInFailed
    RegisterWrite
    RegisterWriteFailed
    RegisterReboot
    RegisterRebootFailed
    RegisterFinished
End Enum
