''' <summary>
''' Runs queries on its own connection, opened from the connection string given to New.
''' </summary>
Public Class CDB
    Private m_strCon As String

    Public Sub New(ByVal strCon As String)
        m_strCon = strCon
    End Sub

    Public Function GetDataTable(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New SqlClient.SqlDataAdapter(sql, m_strCon)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' The reader is open on a connection of its own, which closes when the reader is closed.
    ''' </summary>
    Public Function ExecuteReader(ByVal sql As String) As SqlClient.SqlDataReader
        Dim connection As New SqlClient.SqlConnection(m_strCon)
        Dim cmd As New SqlClient.SqlCommand(sql, connection)
        connection.Open()
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
End Class
