' Contract for table access: insert, update and delete report success, and the selects return
' tables.
Namespace edokadb
Public Interface ICommonDBAccess
    Function Insert() As Boolean
    Function Update() As Boolean
    Function Delete() As Boolean
    Function SelectOne() As DataTable
    Function SelectAll() As DataTable
End Interface
End Namespace
