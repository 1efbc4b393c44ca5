Imports System.Configuration
Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Runs SQL on the database that the connection string "CAS" names. Values always travel as
    ''' parameters @p0, @p1 ... in the order given.
    ''' </summary>
    Friend NotInheritable Class Db

        Private Sub New()
        End Sub

        Friend Shared Function Open() As MySqlConnection
            Dim con As New MySqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            con.Open()
            Return con
        End Function

        Friend Shared Function Command(ByVal con As MySqlConnection, ByVal tran As MySqlTransaction, ByVal sql As String, ByVal values As IList(Of Object)) As MySqlCommand
            Dim cmd As New MySqlCommand(sql, con, tran)
            For i As Integer = 0 To values.Count - 1
                cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Friend Shared Function Table(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            ' An adapter rather than DataTable.Load, which would take the joined tables' keys as the
            ' result's key and merge rows that share it.
            Using con As MySqlConnection = Open(), adapter As New MySqlDataAdapter(Command(con, Nothing, sql, values))
                Dim dt As New DataTable
                adapter.Fill(dt)
                Return dt
            End Using
        End Function

        ''' <summary>The first column of the first row, or Nothing when there is no row.</summary>
        Friend Shared Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
            Using con As MySqlConnection = Open()
                Dim value As Object = Command(con, Nothing, sql, values).ExecuteScalar()
                Return If(IsDBNull(value), Nothing, value)
            End Using
        End Function

        ''' <summary>A lookup filter as a LIKE pattern: anywhere in the text, ignoring case.</summary>
        Friend Shared Function Pattern(ByVal filter As String) As String
            Return "%" & If(filter, "").Trim.ToUpperInvariant & "%"
        End Function

        ''' <summary>A column's value as text, "" for NULL.</summary>
        Friend Shared Function Text(ByVal value As Object) As String
            Return If(IsDBNull(value) OrElse value Is Nothing, "", CStr(value))
        End Function

        ''' <summary>
        ''' Appends " AND column op @pN" for each condition to sql, with the fields mapped to columns.
        ''' An unknown field or operator throws rather than reaching the SQL.
        ''' </summary>
        Friend Shared Function Where(ByVal sql As String, ByVal criteria As Criteria, ByVal columns As IDictionary(Of String, String), ByVal values As List(Of Object)) As String
            Dim ops() As String = {"=", "<>", "<", ">", "<=", ">=", "LIKE"}
            For i As Integer = 0 To criteria.Count - 1
                Dim item() As String = criteria.Items(i)
                Dim op As String = item(1).Trim.ToUpperInvariant
                Dim joiner As String = item(2).Trim.ToUpperInvariant
                If Not columns.ContainsKey(item(0)) OrElse Array.IndexOf(ops, op) < 0 OrElse (joiner <> "AND" AndAlso joiner <> "OR") Then
                    Throw New ArgumentException("Unknown condition: " & String.Join(" ", item))
                End If
                sql &= " " & joiner & " " & columns(item(0)) & " " & op & " @p" & values.Count
                values.Add(criteria.Values(i))
            Next
            Return sql
        End Function

    End Class

End Namespace
