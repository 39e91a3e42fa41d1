Imports System.Text
Imports DataMate.ExportWizard

Public Class ExportTests

    ''' <summary>
    ''' A SQL window showing the result Id, Name of three rows.
    ''' </summary>
    Private Shared Function ShowResult(ByVal ui As UiDriver, ByVal main As MainFrm) As SqlFrm
        ' Each call gets a fresh temporary file with a new Guid in its name, so tests never share
        ' a database or an output file.
        Dim file As String = TestDb.NewPath(".db")
        ' Id is an INTEGER PRIMARY KEY, so SQLite numbers the three rows 1, 2 and 3 as they are
        ' inserted. The setup connection is closed, leaving the file to the connection the program
        ' opens next.
        TestDb.Create(file, "CREATE TABLE T (Id INTEGER PRIMARY KEY, Name TEXT)", "INSERT INTO T (Name) VALUES ('car1'), ('car2'), ('car3')").Close()
        ConnectSqlite(ui, main, file)
        ' Connecting leaves a SQL window open for the new connection, and the last one opened is
        ' the one driven here.
        Dim frm As SqlFrm = LastSqlFrm()
        UiDriver.Ctl(Of Fireball.Windows.Forms.CodeEditorControl)(frm, "CodeEditor").Document.Text = "SELECT Id, Name FROM T"
        ' Ctrl+E runs the editor text, so the grid holds the three rows before the wizard reads
        ' them.
        UiDriver.PressKeys(frm, Keys.Control Or Keys.E)
        ' From here on, message boxes are answered No instead of the driver's default Yes.
        ui.MessageAnswer = DialogResult.No
        Return frm
    End Function

    ''' <summary>
    ''' Walks the export wizard: step 1 and step 2 are filled in by their actions, step 4 by
    ''' finish, which clicks Finish unless it closes the wizard itself.
    ''' </summary>
    Private Shared Sub Export(ByVal ui As UiDriver, ByVal frm As SqlFrm, ByVal step1 As Action(Of ExportStep1), ByVal step2 As Action(Of ExportStep2), Optional ByVal finish As Action(Of Form) = Nothing)
        ' The menu click below shows the wizard, and the driver's timer then hands it to this
        ' handler, so the handler must be registered first.
        ui.OnShown(Of ExportWizard.ExportWizard)(Sub(w)
                                                     step1(UiDriver.Find(Of ExportStep1)(w))
                                                     UiDriver.Click(w, "next")
                                                     ' Next has moved to step 2, where Select All puts
                                                     ' every result column into the export list, so step2
                                                     ' sees Id and Name in query order.
                                                     UiDriver.Click(w, "btnSelectAll")
                                                     step2(UiDriver.Find(Of ExportStep2)(w))
                                                     ' These two clicks pass step 3 and reach step 4.
                                                     UiDriver.Click(w, "next")
                                                     UiDriver.Click(w, "next")
                                                     If finish IsNot Nothing Then finish(w)
                                                     ' On step 4 the same next button is Finish. It is
                                                     ' skipped when finish has already closed the wizard,
                                                     ' since the form is then disposed.
                                                     If Not w.IsDisposed Then UiDriver.Click(w, "next")
                                                 End Sub)
        ' The window's toolbar has exactly one drop-down button, or Single throws; its item
        ' ToolStripMenuItem1 opens the export wizard.
        UiDriver.Find(Of ToolStrip)(frm).Items.OfType(Of ToolStripDropDownButton)().Single().DropDownItems("ToolStripMenuItem1").PerformClick()
    End Sub

    <Fact>
    Public Sub DelimitedWritesQuotedCommaSeparatedUtf8WithBomAndHeader()
        Dim outFile As String = TestDb.NewPath(".csv")
        Using ui As New UiDriver(), main As New MainFrm()
            Export(ui, ShowResult(ui, main), Sub(s1)
                                                   ' textBox2 takes the output path. The three radio
                                                   ' buttons pick the format options whose result the
                                                   ' expected bytes below pin down.
                                                   UiDriver.SetText(s1, "textBox2", outFile)
                                                   UiDriver.Check(s1, "radioButton4")
                                                   UiDriver.Check(s1, "radioButton8")
                                                   UiDriver.Check(s1, "radioButton12")
                                               End Sub, Sub(s2) UiDriver.Ctl(Of CheckBox)(s2, "chkColNamesOn1stLine").Checked = True)
        End Using
        Dim nl As String = Environment.NewLine
        ' Expected file: the three-byte prefix the test name calls the BOM, then a header line and
        ' one line per row. Every field, numbers included, is in double quotes and separated by
        ' commas, and every line, the last included, ends with the platform newline.
        Dim expected As Byte() = New Byte() {239, 187, 191}.Concat(Encoding.UTF8.GetBytes("""Id"",""Name""" & nl & """1"",""car1""" & nl & """2"",""car2""" & nl & """3"",""car3""" & nl)).ToArray()
        ' The comparison is made on bytes, because File.ReadAllText would drop the BOM.
        Assert.Equal(expected, File.ReadAllBytes(outFile))
    End Sub

    <Fact>
    Public Sub FixedLengthPadsAndCutsEachColumnToItsLength()
        Dim outFile As String = TestDb.NewPath(".txt")
        Using ui As New UiDriver(), main As New MainFrm()
            Export(ui, ShowResult(ui, main), Sub(s1)
                                                   UiDriver.SetText(s1, "textBox2", outFile)
                                                   ' radioButton2 selects the layout that the padded
                                                   ' output below checks; no header line is asked for,
                                                   ' so none is expected.
                                                   UiDriver.Check(s1, "radioButton2")
                                               End Sub, Sub(s2)
                                                            ' The list holds the column objects themselves, so
                                                            ' setting FixedLength on them changes what the
                                                            ' wizard writes.
                                                            Dim cols As List(Of ExportColumnAttributes) = UiDriver.Ctl(Of ListBox)(s2, "lstExportCols").Items.Cast(Of ExportColumnAttributes)().ToList()
                                                            cols(0).FixedLength = 3UI
                                                            cols(1).FixedLength = 3UI
                                                            ' With nothing selected, Col Down must leave the
                                                            ' order alone; the output below would show any
                                                            ' change.
                                                            UiDriver.Ctl(Of ListBox)(s2, "lstExportCols").SelectedIndex = -1
                                                            UiDriver.Click(s2, "btnColDown")
                                                            ' Moving Name (index 1) up puts it before Id. Trace
                                                            ' for row 1: Name car1 is cut to its 3 characters,
                                                            ' car, and Id 1 is padded to 3, a 1 and two spaces,
                                                            ' giving car1 followed by two spaces.
                                                            UiDriver.Ctl(Of ListBox)(s2, "lstExportCols").SelectedIndex = 1
                                                            UiDriver.Click(s2, "btnColUp")
                                                        End Sub)
        End Using
        Dim nl As String = Environment.NewLine
        Assert.Equal("car1  " & nl & "car2  " & nl & "car3  " & nl, File.ReadAllText(outFile))
    End Sub

    <Fact>
    Public Sub SavedSettingsExportTheSameFileAgain()
        Dim outFile As String = TestDb.NewPath(".csv")
        Dim settingsFile As String = TestDb.NewPath(".exs")
        ' This value is read inside the handler and asserted only after the wizard has closed,
        ' because a failure inside a handler just closes the form.
        Dim otherBoxEnabled As Boolean
        Using ui As New UiDriver(), main As New MainFrm()
            Dim frm As SqlFrm = ShowResult(ui, main)
            Export(ui, frm, Sub(s1)
                                UiDriver.SetText(s1, "textBox2", outFile)
                                ' Checking radioButton9 must enable textBox4, whose text, here a
                                ' semicolon, the output below uses as the separator.
                                UiDriver.Check(s1, "radioButton9")
                                otherBoxEnabled = UiDriver.Ctl(Of TextBox)(s1, "textBox4").Enabled
                                UiDriver.SetText(s1, "textBox4", ";")
                            End Sub, Sub(s2) UiDriver.Ctl(Of CheckBox)(s2, "chkColNamesOn1stLine").Checked = True,
                   Sub(w)
                       ' The settings are saved on step 4. Export then clicks Finish, because this
                       ' action leaves the wizard open.
                       ui.OnFileDialog(settingsFile)
                       UiDriver.Click(w, "BtnSaveSettings")
                   End Sub)
            ' The first export's bytes are kept and the file is deleted, so the next assert proves
            ' that the rerun wrote the file anew.
            Dim first As Byte() = File.ReadAllBytes(outFile)
            File.Delete(outFile)
            ui.OnFileDialog(settingsFile)
            ' ToolStripMenuItem2 exports from a settings file without the wizard, taking the file
            ' chosen by the dialog answer set just before.
            UiDriver.Find(Of ToolStrip)(frm).Items.OfType(Of ToolStripDropDownButton)().Single().DropDownItems("ToolStripMenuItem2").PerformClick()
            Assert.Equal(first, File.ReadAllBytes(outFile))
            ' The wizard's own Load Settings... exports another result in the saved format.
            UiDriver.Ctl(Of Fireball.Windows.Forms.CodeEditorControl)(frm, "CodeEditor").Document.Text = "SELECT Id, Name FROM T WHERE Id > 1"
            ' The new query returns only rows 2 and 3.
            UiDriver.PressKeys(frm, Keys.Control Or Keys.E)
            ' The driver keeps one handler per window type, so this replaces the handler that
            ' Export left for the wizard.
            ui.OnShown(Of ExportWizard.ExportWizard)(Sub(w)
                                                         ui.OnFileDialog(settingsFile)
                                                         UiDriver.Click(w, "BtnLoadSettings")
                                                         ' Load Settings has already done the export, so the
                                                         ' wizard is only cancelled.
                                                         UiDriver.Click(w, "cancel")
                                                     End Sub)
            UiDriver.Find(Of ToolStrip)(frm).Items.OfType(Of ToolStripDropDownButton)().Single().DropDownItems("ToolStripMenuItem1").PerformClick()
        End Using
        Assert.True(otherBoxEnabled)
        Dim nl As String = Environment.NewLine
        ' The last export overwrote the first output: semicolon separated, unquoted, with the
        ' header from the saved settings and only the two rows of the new query.
        Assert.Equal("Id;Name" & nl & "2;car2" & nl & "3;car3" & nl, File.ReadAllText(outFile))
    End Sub

    <Fact>
    Public Sub NextAndBackReachEveryStepByItsKeys()
        Dim visited As New List(Of String)
        Dim previewRows As Integer
        Using ui As New UiDriver(), main As New MainFrm()
            Dim frm As SqlFrm = ShowResult(ui, main)
            ' Any message box during the walk would raise the driver's message count above this
            ' baseline.
            Dim before As Integer = ui.Messages.Count
            ui.OnShown(Of ExportWizard.ExportWizard)(Sub(w)
                                                         ' The wizard's first Panel shows one step at a time,
                                                         ' and the type name of its visible child tells which
                                                         ' step that is.
                                                         Dim current As Func(Of String) = Function() UiDriver.Find(Of Panel)(w).Controls.OfType(Of Control)().Single(Function(c) c.Visible).GetType().Name
                                                         ' A path is set so that step 1's file-name check
                                                         ' lets Next through.
                                                         UiDriver.SetText(UiDriver.Find(Of ExportStep1)(w), "textBox2", TestDb.NewPath(".csv"))
                                                         ' Trace: step 2, Select All on step 2, then 3, 2, 3,
                                                         ' 4, 3, 2, 1, which gives the eight names expected
                                                         ' below. Select All is not recorded because it does
                                                         ' not change the step.
                                                         For Each button As String In {"next", "btnSelectAll", "next", "back", "next", "next", "back", "back", "back"}
                                                             UiDriver.Click(w, button)
                                                             If button <> "btnSelectAll" Then visited.Add(current())
                                                         Next
                                                         ' Step 3's list view previews the result, one item
                                                         ' per row, three here.
                                                         previewRows = UiDriver.Find(Of ListView)(UiDriver.Find(Of ExportStep3)(w)).Items.Count
                                                         UiDriver.Click(w, "cancel")
                                                     End Sub)
            UiDriver.Find(Of ToolStrip)(frm).Items.OfType(Of ToolStripDropDownButton)().Single().DropDownItems("ToolStripMenuItem1").PerformClick()
            Assert.Equal(before, ui.Messages.Count)
        End Using
        Assert.Equal(New String() {"ExportStep2", "ExportStep3", "ExportStep2", "ExportStep3", "ExportStep4", "ExportStep3", "ExportStep2", "ExportStep1"}, visited)
        Assert.Equal(3, previewRows)
    End Sub

    <Fact>
    Public Sub NoFileNameGetsTheStepsMessage()
        Using ui As New UiDriver(), main As New MainFrm()
            Dim frm As SqlFrm = ShowResult(ui, main)
            Dim stayed As Boolean
            ui.OnShown(Of ExportWizard.ExportWizard)(Sub(w)
                                                         ' No output path has been typed, so Next must show
                                                         ' the message and stay on step 1.
                                                         UiDriver.Click(w, "next")
                                                         stayed = UiDriver.Find(Of ExportStep1)(w).Visible
                                                         UiDriver.Click(w, "cancel")
                                                     End Sub)
            UiDriver.Find(Of ToolStrip)(frm).Items.OfType(Of ToolStripDropDownButton)().Single().DropDownItems("ToolStripMenuItem1").PerformClick()
            Assert.Contains(UiStrings.FileNameRequiredMessage, ui.Messages)
            Assert.True(stayed)
        End Using
    End Sub

End Class
