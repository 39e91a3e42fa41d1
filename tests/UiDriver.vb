Imports System.Reflection

''' <summary>
''' Plays the user for modal windows. A timer on the test's thread hands each window that opens to
''' the handler registered for its type, and answers each message box, keeping its text.
''' </summary>
Friend Class UiDriver
    Implements IDisposable

    Friend ReadOnly Messages As New List(Of String)
    Friend MessageAnswer As DialogResult = DialogResult.Yes
    Private ReadOnly m_handlers As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly m_seen As New List(Of Form)
    Private WithEvents m_timer As New Timer With {.Interval = 20}
    Private Shared ReadOnly s_msgText As FieldInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm").GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)

    Friend Sub New()
        m_timer.Start()
    End Sub

    Friend Sub OnShown(Of T As Form)(ByVal handler As Action(Of T))
        m_handlers(GetType(T)) = Sub(f) handler(DirectCast(f, T))
    End Sub

    ''' <summary>
    ''' Message boxes go first; another window is handled only while no message box is open. A
    ''' handler runs after the tick, since the timer does not tick again inside its own tick, and a
    ''' handler may open further windows.
    ''' </summary>
    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs) Handles m_timer.Tick
        Dim forms As List(Of Form) = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso Not m_seen.Contains(f)).ToList()
        Dim boxes As List(Of Form) = forms.Where(Function(f) s_msgText.DeclaringType.IsInstanceOfType(f)).ToList()
        For Each box As Form In boxes
            m_seen.Add(box)
            Messages.Add(CStr(s_msgText.GetValue(box)))
            box.DialogResult = MessageAnswer
        Next
        If boxes.Count > 0 Then Return
        For Each f As Form In forms
            If m_handlers.ContainsKey(f.GetType()) Then
                m_seen.Add(f)
                Dim handler As Action(Of Form) = m_handlers(f.GetType())
                f.BeginInvoke(Sub()
                                  Try
                                      handler(f)
                                  Catch ex As Exception
                                      ' Closed, so a failing step ends the test instead of leaving it waiting.
                                      Console.WriteLine("HANDLER: " & ex.ToString())
                                      f.Close()
                                  End Try
                              End Sub)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The next file dialog gets fileName typed into its name box and is confirmed; with Nothing
    ''' it is cancelled.
    ''' </summary>
    Friend Sub OnFileDialog(ByVal fileName As String)
        Dim formType As Type = GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic)
        m_handlers(formType) = Sub(f)
                                   Dim dlg As Object = formType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                                   Dim fields As Func(Of String, Object) = Function(name) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg)
                                   If fileName Is Nothing Then
                                       DirectCast(fields("cancelButton"), Button).PerformClick()
                                       Return
                                   End If
                                   DirectCast(fields("fileNameComboBox"), ComboBox).Text = fileName
                                   DirectCast(fields("openSaveButton"), Button).PerformClick()
                               End Sub
    End Sub

    Friend Sub Dispose() Implements IDisposable.Dispose
        m_timer.Dispose()
    End Sub

    Friend Shared Function Ctl(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        Return DirectCast(owner.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' The first control of type T under owner.
    ''' </summary>
    Friend Shared Function Find(Of T As Control)(ByVal owner As Control) As T
        For Each c As Control In owner.Controls
            Dim found As T = If(TypeOf c Is T, DirectCast(c, T), Find(Of T)(c))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Friend Shared Sub SetText(ByVal owner As Control, ByVal name As String, ByVal text As String)
        Ctl(Of Control)(owner, name).Text = text
    End Sub

    Friend Shared Sub Check(ByVal owner As Control, ByVal name As String)
        Ctl(Of RadioButton)(owner, name).Checked = True
    End Sub

    Friend Shared Sub Click(ByVal owner As Control, ByVal name As String)
        Ctl(Of Button)(owner, name).PerformClick()
    End Sub

    ''' <summary>
    ''' Presses a shortcut key in the form.
    ''' </summary>
    Friend Shared Sub PressKeys(ByVal frm As Form, ByVal keyData As Keys)
        GetType(Form).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, New Object() {New Message(), keyData})
    End Sub

    ''' <summary>
    ''' Clicks a menu item of the form's main menu, found by name at any depth.
    ''' </summary>
    Friend Shared Sub ClickMenu(ByVal frm As Form, ByVal name As String)
        FindItem(frm.MainMenuStrip.Items, name).PerformClick()
    End Sub

    Friend Shared Function FindItem(ByVal items As ToolStripItemCollection, ByVal name As String) As ToolStripItem
        For Each item As ToolStripItem In items
            If item.Name = name Then Return item
            Dim dropDown As ToolStripDropDownItem = TryCast(item, ToolStripDropDownItem)
            Dim found As ToolStripItem = If(dropDown Is Nothing, Nothing, FindItem(dropDown.DropDownItems, name))
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function
End Class

''' <summary>
''' Database files made for a test, through the program's own SQLite connection, and the main
''' window connected to them as a user connects it.
''' </summary>
Friend Module TestDb
    Friend Function NewPath(ByVal ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "dm_" & Guid.NewGuid().ToString("N") & ext)
    End Function

    Friend Function Create(ByVal file As String, ByVal ParamArray sqls() As String) As SqliteDbConn
        Dim conn As New SqliteDbConn()
        conn.Open(New ConnectionInfo() With {.ConnStr = "Data Source=" & file}, False)
        For Each sql As String In sqls
            conn.Execute(sql, True)
        Next
        Return conn
    End Function

    ''' <summary>
    ''' Shows the main window and closes the trial dialog that it opens first.
    ''' </summary>
    Friend Sub ShowMain(ByVal ui As UiDriver, ByVal main As MainFrm)
        ui.OnShown(Of TrialDlg)(Sub(dlg) UiDriver.Click(dlg, "m_okBtn"))
        main.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the main window and connects through its Connect dialog, filled in by fill. Returns
    ''' the new connection's node.
    ''' </summary>
    Friend Function ConnectThroughDialog(ByVal ui As UiDriver, ByVal main As MainFrm, ByVal fill As Action(Of ConnectFrm)) As TreeNode
        ShowMain(ui, main)
        ui.OnShown(Of ConnectFrm)(Sub(dlg)
                                     fill(dlg)
                                     UiDriver.Click(dlg, "btnOK")
                                 End Sub)
        UiDriver.ClickMenu(main, "mnuConnect")
        Return main.DbView.GetConnectionsNode().Nodes(main.DbView.GetConnectionsNode().Nodes.Count - 1)
    End Function

    Friend Function ConnectSqlite(ByVal ui As UiDriver, ByVal main As MainFrm, ByVal file As String) As TreeNode
        Return ConnectThroughDialog(ui, main, Sub(dlg)
                                                  UiDriver.Check(dlg, "rdbctlSqlite")
                                                  UiDriver.SetText(dlg, "txtDatabase", file)
                                              End Sub)
    End Function

    Friend Function ConnOf(ByVal node As TreeNode) As DbConn
        Return DirectCast(DirectCast(node.Tag, NodeInfo).Tag, DbConn)
    End Function

    ''' <summary>
    ''' The SQL window opened last.
    ''' </summary>
    Friend Function LastSqlFrm() As SqlFrm
        Return Application.OpenForms.OfType(Of SqlFrm)().Last()
    End Function
End Module
