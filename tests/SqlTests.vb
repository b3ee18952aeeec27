' Test connection and Execute through Form1's own buttons, against the SQL Server stand-in in stubs/.
Public Class SqlTests

    Private Shared ReadOnly Cn As String = "Data Source=localhost," & SqlServer.Start(0) & ";User ID=sa;Password=x"

    <Fact>
    Public Sub TestConnectionSucceedsOnTheServerAndFailsWithNoEntry()
        Using F As Form1 = Form1Tests.Start(Cn)
            Assert.Equal("Connection test succeeded.", Form1Tests.Click(F.btnTestConnection))
            Assert.Equal("Connection test succeeded.", F.lblStatus.Text)
        End Using
        ' With no entry there is no server to reach, so the same button reports failure in box and
        ' label.
        Using F As Form1 = Form1Tests.Start("")
            Assert.Equal("Connection test failed.", Form1Tests.Click(F.btnTestConnection))
            Assert.Equal("Connection test failed.", F.lblStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExecuteShowsTheRowsInTheGrid()
        Using F As Form1 = Form1Tests.Start(Cn, "create table t(a int, b text); insert into t values (1,'x'),(2,'y'); select * from t")
            Assert.Equal("", Form1Tests.Click(F.btnExecute))
            Assert.Equal("Success.", F.lblStatus.Text)
            Assert.Same(F.tabResult, F.TabControl1.SelectedTab)
            Assert.Equal(2, F.DataGridView1.Rows.Count)
            Assert.Equal("y", F.DataGridView1.Rows(1).Cells("b").Value)
        End Using
    End Sub

    <Fact>
    Public Sub ExecuteShowsTheFirstOfTwoResultSets()
        Using F As Form1 = Form1Tests.Start(Cn, "select 1 as first; select 2 as second")
            Assert.Equal("More than one dataset was returned.", Form1Tests.Click(F.btnExecute))
            Assert.Equal("1", F.DataGridView1.Rows(0).Cells("first").Value)
        End Using
    End Sub

    <Fact>
    Public Sub ExecuteWithNoResultSetSaysSo()
        Using F As Form1 = Form1Tests.Start(Cn, "create table u(a int)")
            ' create table returns no columns, so the reply holds no result set at all.
            Assert.Equal("No dataset was returned.", Form1Tests.Click(F.btnExecute))
            Assert.Equal("Success.", F.lblStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExecuteOfBadSqlReportsTheServersMessage()
        Using F As Form1 = Form1Tests.Start(Cn, "selec 1")
            ' SQLite's own message travels back as the server error text.
            Assert.Contains("syntax error", Form1Tests.Click(F.btnExecute))
            Assert.StartsWith("Failed. ", F.lblStatus.Text)
            Assert.Contains("near ""selec"": syntax error", F.lblStatus.Text)
        End Using
    End Sub

End Class
