Imports System.Configuration
Imports System.IO
Imports MySqlConnector

''' <summary>The tests' own rows (Fixture.sql), loaded once into the database that ./run test starts.</summary>
Public Module TestData

    ''' <summary>
    ''' Runs the fixture check once per process; a HOSPITAL row with MH_CODE 'T01' marks the fixture
    ''' as present, so a database reused across runs is not loaded twice.
    ''' </summary>
    Private ReadOnly Loaded As New Lazy(Of Boolean)(
        Function()
            If CLng(Scalar("SELECT COUNT(*) FROM HOSPITAL WHERE MH_CODE = 'T01'")) = 0 Then
                Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Fixture.sql")))
            End If
            Return True
        End Function)

    Public Sub EnsureLoaded()
        ' Reading Value triggers the load on the first call only; an exception from it is cached
        ' and rethrown on later calls.
        Dim unused As Boolean = Loaded.Value
    End Sub

    Public Sub Execute(ByVal sql As String, ByVal ParamArray values() As Object)
        Run(sql, values, Function(cmd) cmd.ExecuteNonQuery())
    End Sub

    Public Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Return Run(sql, values, Function(cmd) cmd.ExecuteScalar())
    End Function

    Private Function Run(ByVal sql As String, ByVal values() As Object, ByVal action As Func(Of MySqlCommand, Object)) As Object
        ' Each call opens and disposes its own connection.
        Using con As New MySqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            con.Open()
            Using cmd As New MySqlCommand(sql, con)
                ' Values bind by position, so values(0) is @p0 and values(1) is @p1 in the SQL.
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return action(cmd)
            End Using
        End Using
    End Function

End Module
