' Result codes for data access, where only success, value zero, is defined.
Namespace edokadb
Public Enum LLBLError As Integer
    AllOk = 0
End Enum
End Namespace
