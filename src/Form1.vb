''' <summary>
''' A per-user SQL Server query tool: the connection-strings box and the query box are restored from
''' the user's application-data registry key on load and saved back on close. Each non-empty line of
''' the connection text becomes a ConStr entry in the combo box, and the selected entry's Cn value
''' is the connection string that both buttons use. The combo list is rebuilt only when it drops
''' down with nothing selected or after the text has been edited. The test button only reports
''' whether the connection opens. The execute button fills a form-level DataSet and shows its first
''' table in the grid.
''' </summary>
Public Class Form1

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.UserAppDataRegistry.SetValue("Cn", txtCn.Text)
        Application.UserAppDataRegistry.SetValue("Query", txtQuery.Text)
        If Not Ds Is Nothing Then Ds.Dispose()
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetValue falls back to "" when the value is missing, so the boxes start empty on first
        ' run.
        txtCn.Text = CStr(Application.UserAppDataRegistry.GetValue("Cn", ""))
        txtQuery.Text = CStr(Application.UserAppDataRegistry.GetValue("Query", ""))
        ' Setting txtCn.Text above raises TextChanged and sets the flag. Clearing it here is
        ' harmless, because the combo still has no selection and is rebuilt anyway.
        ConnectionStringsHasChanged = False
        cboConnections_DropDown(cboConnections, New System.EventArgs)
        If cboConnections.Items.Count > 0 Then cboConnections.SelectedIndex = 0
    End Sub

    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click
        TabControl1.SelectedTab = tabConnection
        Me.Cursor = Cursors.WaitCursor : Dim Success As Boolean = False
        Try
            Using Cn As New SqlClient.SqlConnection(ConnectionString)
                Cn.Open() : Success = (Cn.State = ConnectionState.Open) : Cn.Close()
            End Using
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Default
        If Success Then
            lblStatus.Text = "Connection test succeeded."
            MessageBox.Show("Connection test succeeded.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            lblStatus.Text = "Connection test failed."
            MessageBox.Show("Connection test failed.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private ReadOnly Property ConnectionString() As String
        Get
            ' An empty string makes Open throw, so a missing selection shows up as a failed test
            ' or query.
            If cboConnections.SelectedItem Is Nothing Then Return ""
            Return DirectCast(cboConnections.SelectedItem, ConStr).Cn
        End Get
    End Property

    Private Ds As DataSet
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        ' The grid is unbound before the old DataSet is disposed, so it never shows a disposed
        ' table.
        DataGridView1.DataSource = Nothing
        If Not Ds Is Nothing Then
            Ds.Dispose()
            Ds = Nothing
        End If

        TabControl1.SelectedTab = tabResult
        Me.Cursor = Cursors.WaitCursor
        Try
            Using Cn As New SqlClient.SqlConnection(ConnectionString)
                Cn.Open()
                Using Cmd As New SqlClient.SqlCommand(txtQuery.Text, Cn)
                    Using da As New SqlClient.SqlDataAdapter(Cmd)
                        ' A batch with several result sets fills one table per set, but only the
                        ' first table is bound to the grid.
                        Ds = New DataSet : da.Fill(Ds)
                        If Ds.Tables.Count > 0 Then
                            DataGridView1.DataSource = Ds.Tables(0)
                            If Ds.Tables.Count > 1 Then
                                ' The cursor is reset before every message box, so no dialog
                                ' appears under the wait cursor.
                                Me.Cursor = Cursors.Default
                                MessageBox.Show("More than one dataset was returned.", "Query", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            Me.Cursor = Cursors.Default
                            MessageBox.Show("No dataset was returned.", "Query", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End Using
                End Using
                Cn.Close()
            End Using
            lblStatus.Text = "Success."
        Catch ex As Exception
            lblStatus.Text = "Failed. " & ex.Message
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, "Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private ConnectionStringsHasChanged As Boolean = False
    Private Sub cboConnections_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConnections.DropDown
        ' When an entry is selected and the text is unchanged, the list is kept as it is, so the
        ' user's choice survives reopening.
        If cboConnections.SelectedItem Is Nothing Or ConnectionStringsHasChanged Then
            ConnectionStringsHasChanged = False
            cboConnections.Items.Clear()
            ' Each CR and LF is a separate separator, and empty entries are dropped. For example,
            ' "a" CRLF CRLF "b" gives just "a" and "b".
            Dim S() As String = txtCn.Text.Split(vbCrLf.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
            If Not S Is Nothing AndAlso S.Length > 0 Then
                Dim C As ConStr
                For i As Integer = 0 To S.Length - 1
                    C = New ConStr(S(i)) : cboConnections.Items.Add(C)
                Next
            End If
        End If
    End Sub

    Private Sub txtCn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCn.TextChanged
        ConnectionStringsHasChanged = True
    End Sub

End Class
