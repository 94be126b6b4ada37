' Stand-in for System.Data.OleDb and System.Data.SqlClient (see StandIn.cs): the framework's names for the SQLite
' stand-in, compiled into each Visual Basic project that uses them (a source type is preferred over the framework's).
Imports DataStandIn

Namespace Global.System.Data.OleDb
    Public Class OleDbConnection : Inherits JetConnection
        Public Sub New() : End Sub
        Public Sub New(s As String)
            MyBase.New(s)
        End Sub
    End Class
    Public Class OleDbCommand : Inherits StandInCommand(Of OleDbDataReader)
        Public Sub New() : End Sub
        Public Sub New(sql As String, c As OleDbConnection)
            MyBase.New(sql, c)
        End Sub
    End Class
    Public Class OleDbDataReader : Inherits StandInReader
    End Class
    Public Class OleDbDataAdapter : Inherits StandInAdapter(Of OleDbCommand)
        Public Sub New() : End Sub
        Public Sub New(sql As String, c As OleDbConnection)
            MyBase.New(sql, c)
        End Sub
    End Class
    Public Class OleDbConnectionStringBuilder : Inherits JetConnectionStringBuilder
    End Class
End Namespace

Namespace Global.System.Data.SqlClient
    Public Class SqlConnection : Inherits ServerConnection
        Public Sub New() : End Sub
        Public Sub New(s As String)
            MyBase.New(s)
        End Sub
        Protected Overrides Function NewException(e As Exception) As Exception
            Return New SqlException(e.Message, e)
        End Function
    End Class
    Public Class SqlCommand : Inherits StandInCommand(Of SqlDataReader)
        Public Sub New() : End Sub
        Public Sub New(sql As String, c As SqlConnection)
            MyBase.New(sql, c)
        End Sub
    End Class
    Public Class SqlDataReader : Inherits StandInReader
    End Class
    Public Class SqlDataAdapter : Inherits StandInAdapter(Of SqlCommand)
        ''' <summary>
        ''' This stub has only this constructor. The framework's SqlDataAdapter can also be created
        ''' with no argument or with a query and a connection.
        ''' </summary>
        Public Sub New(c As SqlCommand)
            MyBase.New(c)
        End Sub
    End Class
    ''' <summary>
    ''' This stub derives directly from Exception, whereas the framework's SqlException derives from
    ''' DbException.
    ''' </summary>
    Public Class SqlException : Inherits Exception
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class
End Namespace
