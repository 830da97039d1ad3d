Namespace EDOKA
''' <summary>
''' Declares no members, so instances carry no state or behaviour.
''' </summary>
Public Class DB_Connection
End Class
End Namespace
