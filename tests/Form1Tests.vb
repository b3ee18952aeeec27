' The forms share the registry values and one screen, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Start and Click are shared so that SqlTests drives the same form the same way.
''' </summary>
Public Class Form1Tests

    ' Shows a new Form1 as the program starts it, with these values kept from the last run.
    Friend Shared Function Start(ByVal Cn As String, Optional ByVal Query As String = "") As Form1
        ' Written before the form is built, since a new Form1 takes its strings and query from
        ' these values, as the closing test shows.
        Application.UserAppDataRegistry.SetValue("Cn", Cn)
        Application.UserAppDataRegistry.SetValue("Query", Query)
        Dim F As New Form1
        F.Show()
        Return F
    End Function

    ' Clicks a toolbar button as the user does and closes each message box it shows; returns their texts.
    Friend Shared Function Click(ByVal Button As ToolStripButton) As String
        Dim Texts As String = ""
        ' A Windows Forms timer ticks on the UI thread, and a message box's modal loop keeps
        ' pumping messages, so the tick fires while the box is open.
        Dim Closer As New Timer With {.Interval = 50}
        AddHandler Closer.Tick, Sub()
                                    ' A copy of OpenForms is walked because closing a box removes
                                    ' it from the live collection.
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If Not TypeOf Box Is Form1 Then
                                            ' Texts of several boxes are joined with nothing
                                            ' between them.
                                            Texts &= CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                                            Box.Close()
                                        End If
                                    Next
                                End Sub
        ' PerformClick returns only once the handler and every box it showed have finished; with
        ' no box, the result is empty.
        Closer.Start() : Button.PerformClick() : Closer.Stop()
        Return Texts
    End Function

    <Fact>
    Public Sub StartShowsTheWindowWithItsResources()
        Using F As Form1 = Start("")
            Assert.Equal("QTool", F.Text)
            Assert.Equal(16, F.Icon.Width)
            Assert.NotNull(F.btnTestConnection.Image)
            Assert.NotNull(F.btnExecute.Image)
            Assert.Equal({"Connection Strings", "Query", "Result"}, F.TabControl1.TabPages.Cast(Of TabPage).Select(Function(T) T.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionListTakesEachLineAndIsRebuiltWhenTheTextChanged()
        Using F As Form1 = Start("Data Source=a" & vbCrLf & vbCrLf & "Data Source=b")
            Assert.Equal(2, F.cboConnections.Items.Count)
            Assert.Equal("Data Source=a", F.cboConnections.Text)
            F.txtCn.Text = "Data Source=c" & vbLf & "Data Source=d" & vbLf & "Data Source=e"
            ' Opening the drop-down rebuilds its items from txtCn, one per line, so three appear.
            F.cboConnections.DroppedDown = True : F.cboConnections.DroppedDown = False
            Assert.Equal(3, F.cboConnections.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingKeepsTheStringsAndTheQueryForTheNextStart()
        Dim F As Form1 = Start("")
        F.txtCn.Text = "Data Source=x"
        F.txtQuery.Text = "select 1"
        F.Close()
        Using G As New Form1
            G.Show()
            Assert.Equal("Data Source=x", G.txtCn.Text)
            Assert.Equal("select 1", G.txtQuery.Text)
            Assert.Equal("Data Source=x", G.cboConnections.Text)
        End Using
    End Sub

End Class
