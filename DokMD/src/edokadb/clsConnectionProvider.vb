Imports System.Data.SqlClient

Namespace edokadb
''' <summary>
''' Holds the one SqlConnection that the data classes share. Globals.conn is created before the
''' start has read sConnectionString, so the connection string is taken on each use while the
''' connection is closed.
''' </summary>
Public Class clsConnectionProvider
    Private m_scoDBConnection As New SqlConnection

    Public ReadOnly Property scoDBConnection() As SqlConnection
        Get
            If m_scoDBConnection.State = ConnectionState.Closed AndAlso m_scoDBConnection.ConnectionString <> sConnectionString Then
                m_scoDBConnection.ConnectionString = sConnectionString
            End If
            Return m_scoDBConnection
        End Get
    End Property
End Class
End Namespace
