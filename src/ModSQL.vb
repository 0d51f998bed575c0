Imports System.Data.Common

''' <summary>
''' 共通SQL：パラメータ付きSELECTの結果をDataTableへ読み込む。値は @p0, @p1 … の順に渡す。
''' </summary>
Friend Module ModSQL

    ''' <summary>
    ''' Values bind in order as p0, p1 …, so SQL placeholders must be numbered by argument position.
    ''' The connection must already be open, and the command and reader are disposed after loading.
    ''' </summary>
    Friend Function fncSQL_Select(ByVal cnn As DbConnection, ByVal strSQL As String, ByVal ParamArray objValue() As Object) As DataTable

        Dim dtb As New DataTable
        Dim i As Integer

        Using cmd As DbCommand = cnn.CreateCommand()

            cmd.CommandText = strSQL

            For i = 0 To objValue.Length - 1
                Dim prm As DbParameter = cmd.CreateParameter()
                prm.ParameterName = "p" & i
                prm.Value = objValue(i)
                cmd.Parameters.Add(prm)
            Next

            Using rdr As DbDataReader = cmd.ExecuteReader()
                dtb.Load(rdr)
            End Using

        End Using

        Return dtb

    End Function

End Module
