' Stand-in for SQL Server Compact's provider factory (not served by NuGet): it hands every
' connection, command and data adapter on to System.Data.SQLite, so a .sdf file is an SQLite database.
Imports System.Data.Common
Imports System.Data.SQLite

Public NotInheritable Class SqlCeProviderFactory
    Inherits DbProviderFactory

    Public Shared ReadOnly Instance As New SqlCeProviderFactory

    Public Overrides Function CreateConnection() As DbConnection
        Return New SQLiteConnection
    End Function

    Public Overrides Function CreateCommand() As DbCommand
        Return New SQLiteCommand
    End Function

    Public Overrides Function CreateDataAdapter() As DbDataAdapter
        Return New SQLiteDataAdapter
    End Function
End Class
