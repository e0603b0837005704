'Each test starts frmMain on a fresh ΜΑΘΗΤΕΣ.MDB in a folder of its own, clicks its buttons and answers
'its dialogs as a user would, then checks the window and the database file.
Public Class frmMainTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path; the constructor makes it
    ''' the current directory, so the relative name ΜΑΘΗΤΕΣ.MDB used by Sql and by the form resolves
    ''' inside it.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private frm As New frmMain
    'What the last answered dialog showed: its caption, "|", and a message box's text (Mono's MessageBox
    'draws it itself, from its field msgbox_text).
    Private Shown As String
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private ReadOnly Answered As New HashSet(Of Form)
    ''' <summary>
    ''' This WinForms timer ticks every 20 ms through the message loop, and a modal dialog pumps
    ''' that loop too, so ticks still arrive while a PerformClick is blocked inside ShowDialog.
    ''' </summary>
    Private WithEvents Poll As New Timer With {.Interval = 20, .Enabled = True}

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        ' The fixture rows have IDs 1, 2, 4 and 7, so the largest ID is 7, and ID 7 has a NULL
        ' year; several assertions below depend on these values.
        Sql(".read '" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql") & "'")
        Sql("insert into ΜΑΘΗΤΕΣ values (1,'ΑΛΕΞΙΟΥ','ΜΑΡΙΑ',1992),(2,'ΠΑΠΑΔΟΠΟΥΛΟΣ','ΓΙΩΡΓΟΣ',1988)," & _
            "(4,'ΠΑΠΑΔΟΠΟΥΛΟΣ','ΝΙΚΟΣ',1995),(7,'ΡΗΓΑΣ','ΕΛΕΝΗ',NULL);")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Dispose()
        frm.Dispose()
        ' The current directory is moved out of Folder before it is deleted, so the process is not
        ' left inside a removed directory.
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Folder, True)
    End Sub

    'Runs SQL on ΜΑΘΗΤΕΣ.MDB with Debian's sqlite3, as the README does, and returns what it prints.
    Private Function Sql(ByVal Query As String) As String
        ' The whole query is passed as one double-quoted argument, which is why the queries use
        ' single quotes for text; sqlite3 prints columns separated by "|", as the assertions
        ' expect.
        Dim Info As New ProcessStartInfo("sqlite3", "ΜΑΘΗΤΕΣ.MDB """ & Query & """") With _
            {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}
        Using Run As Process = Process.Start(Info)
            Dim Output As String = Run.StandardOutput.ReadToEnd()
            Run.WaitForExit()
            Return Output.Trim()
        End Using
    End Function

    'Answers the dialogs in the order they open: Fill does what the user does in one, then the button
    'with the caption Button is pressed.
    Private Sub Answer(ByVal Button As String, Optional ByVal Fill As Action(Of Form) = Nothing)
        ' Nothing runs yet: Poll_Tick dequeues one action for each new modal dialog, in first-in
        ' first-out order.
        Answers.Enqueue(Sub(Dialog)
                            If Fill IsNot Nothing Then Fill(Dialog)
                            ' First throws if no button in the dialog has that caption, which
                            ' makes the test fail at that point.
                            Controls(Dialog).OfType(Of Button)().First(Function(b) b.Text = Button).PerformClick()
                        End Sub)
    End Sub

    Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Poll.Tick
        ' The last unanswered modal form is the most recently opened one; Answered keeps a dialog
        ' that is still open from being handled on every later tick.
        Dim Dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso Not Answered.Contains(f))
        If Dialog Is Nothing Then Exit Sub
        Answered.Add(Dialog)
        ' Only Mono's message box has this private field; for other dialogs Message is Nothing and
        ' Shown holds just the caption and "|".
        Dim Message = Dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Shown = Dialog.Text & "|" & If(Message Is Nothing, "", Message.GetValue(Dialog))
        'Answered after Tick returns, so that a dialog that the answer opens gets its own tick. A dialog
        'that no test expects is closed, so that the test goes on and fails.
        Dialog.BeginInvoke(If(Answers.Count > 0, Answers.Dequeue(), Sub(d As Form) d.Close()), Dialog)
    End Sub

    Private Shared Function Controls(ByVal Parent As Control) As IEnumerable(Of Control)
        ' The search is recursive, so buttons and text boxes nested in panels or group boxes are
        ' found as well.
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(c) Controls(c).Concat({c}))
    End Function

    Private Function Listed() As String()
        Return frm.LstNames.Items.Cast(Of String)().ToArray()
    End Function

    Private Sub Start()
        frm.Show()
        ' Refresh is clicked so that the list and labels are filled before each test looks at
        ' them.
        frm.btnRefresh.PerformClick()
    End Sub

    <Fact>
    Public Sub Refresh_ReadsTheTableAgain_WithCountAndLargestID()
        Start()
        Sql("insert into ΜΑΘΗΤΕΣ values (9,'ΒΛΑΧΟΣ','ΠΕΤΡΟΣ',2001);")
        frm.btnRefresh.PerformClick()

        ' ΒΛΑΧΟΣ sorts second, so the list follows surname order. The NULL year leaves a trailing
        ' space, there are 5 rows, and the largest ID is 9.
        Assert.Equal({"1 ΑΛΕΞΙΟΥ ΜΑΡΙΑ 1992", "9 ΒΛΑΧΟΣ ΠΕΤΡΟΣ 2001", "2 ΠΑΠΑΔΟΠΟΥΛΟΣ ΓΙΩΡΓΟΣ 1988", _
                      "4 ΠΑΠΑΔΟΠΟΥΛΟΣ ΝΙΚΟΣ 1995", "7 ΡΗΓΑΣ ΕΛΕΝΗ "}, Listed())
        Assert.Equal("5", frm.LblSynolo.Text)
        Assert.Equal("9", frm.LblMaxID.Text)
    End Sub

    <Fact>
    Public Sub Add_SavesLargestIDPlusOne_BlankYearAsNull()
        Start()
        Answer("OK", Sub(d)
                         CType(d, frmAddNewEdit).Epwnymo = "ΝΕΟΣ"
                         CType(d, frmAddNewEdit).Onoma = "ΑΝΝΑ"
                     End Sub)
        frm.btnAddNew.PerformClick()

        ' The new ID is the largest ID plus one, 7 + 1 = 8, and the blank year is stored as NULL.
        Assert.Equal("8 ΝΕΟΣ ΑΝΝΑ ", Listed().Last())
        Assert.Equal("8", frm.LblMaxID.Text)
        Assert.Equal("8|ΝΕΟΣ|ΑΝΝΑ|null", Sql("select ID,ΕΠΩΝΥΜΟ,ΟΝΟΜΑ,typeof(ΕΤΟΣ_ΓΕΝΝΗΣΗΣ) from ΜΑΘΗΤΕΣ where ID=8"))
    End Sub

    <Fact>
    Public Sub Add_ToAnEmptyTable_ShowsNoLargestID_AndGivesID0()
        Sql("delete from ΜΑΘΗΤΕΣ;")
        Start()
        ' On an empty table RsGetMaxValue returns -1, the label stays blank, and the expected new
        ' ID 0 equals -1 + 1.
        Assert.Equal("", frm.LblMaxID.Text)

        Answer("OK", Sub(d) CType(d, frmAddNewEdit).Epwnymo = "ΝΕΟΣ")
        frm.btnAddNew.PerformClick()
        Assert.Equal("0|ΝΕΟΣ", Sql("select ID,ΕΠΩΝΥΜΟ from ΜΑΘΗΤΕΣ"))
    End Sub

    <Fact>
    Public Sub Edit_SavesTheChangedFields_AndKeepsTheSelection()
        Start()
        ' In surname order, index 1 is ID 2, ΠΑΠΑΔΟΠΟΥΛΟΣ ΓΙΩΡΓΟΣ.
        frm.LstNames.SelectedIndex = 1
        Dim Before As String = ""
        Answer("OK", Sub(d)
                         Before = CType(d, frmAddNewEdit).Onoma
                         CType(d, frmAddNewEdit).Onoma = "ΓΙΑΝΝΗΣ"
                         CType(d, frmAddNewEdit).EtosGennisis = "1991"
                     End Sub)
        frm.btnEditRow.PerformClick()

        Assert.Equal("ΓΙΩΡΓΟΣ", Before)
        Assert.Equal("2 ΠΑΠΑΔΟΠΟΥΛΟΣ ΓΙΑΝΝΗΣ 1991", Listed()(1))
        Assert.Equal(1, frm.LstNames.SelectedIndex)
        Assert.Equal("ΠΑΠΑΔΟΠΟΥΛΟΣ|ΓΙΑΝΝΗΣ|1991", Sql("select ΕΠΩΝΥΜΟ,ΟΝΟΜΑ,ΕΤΟΣ_ΓΕΝΝΗΣΗΣ from ΜΑΘΗΤΕΣ where ID=2"))
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheSelectedStudent_OnlyAfterYes()
        Start()
        ' Index 3 is ID 7, ΡΗΓΑΣ; once it is deleted, the largest ID drops to 4.
        frm.LstNames.SelectedIndex = 3
        Answer("No")
        frm.btnDeleteRow.PerformClick()
        Assert.Equal(4, Listed().Length)

        Answer("Yes")
        frm.btnDeleteRow.PerformClick()

        Assert.Equal({"1 ΑΛΕΞΙΟΥ ΜΑΡΙΑ 1992", "2 ΠΑΠΑΔΟΠΟΥΛΟΣ ΓΙΩΡΓΟΣ 1988", "4 ΠΑΠΑΔΟΠΟΥΛΟΣ ΝΙΚΟΣ 1995"}, Listed())
        Assert.Equal("4", frm.LblMaxID.Text)
        Assert.Equal("1,2,4", Sql("select group_concat(ID) from ΜΑΘΗΤΕΣ"))
    End Sub

    <Fact>
    Public Sub Find_SelectsTheFirstSurnameStartingWithTheText_IgnoringCaseAndTonos()
        Start()
        ' Typed writes into the first TextBox found in the dialog, which is the search text.
        Dim Typed = Function(Text As String) New Action(Of Form)(Sub(d) Controls(d).OfType(Of TextBox)().First().Text = Text)
        frm.LstNames.SelectedIndex = 2
        ' "αλέ" matches ΑΛΕΞΙΟΥ because RsFind ignores case and the tonos, which is a non-spacing
        ' mark.
        Answer("OK", Typed("αλέ"))
        frm.btnFind.PerformClick()
        Assert.Equal(0, frm.LstNames.SelectedIndex)

        ' RsFind scans from row 0, so the first of the two ΠΑΠΑΔΟΠΟΥΛΟΣ rows, index 1, is
        ' selected.
        Answer("OK", Typed("παπαδοπουλοσ"))
        frm.btnFind.PerformClick()
        Assert.Equal(1, frm.LstNames.SelectedIndex)

        ' Two answers are queued: one for the search dialog and one for the "not found" message
        ' box that follows; the selection stays at 1.
        Answer("OK", Typed("ΖΑ"))
        Answer("OK")
        frm.btnFind.PerformClick()
        Assert.EndsWith("|Δεν βρέθηκε", Shown)
        Assert.Equal(1, frm.LstNames.SelectedIndex)
    End Sub

    <Fact>
    Public Sub Filter_ListsThoseBornIn1990OrLater_AndRefreshClearsIt()
        Start()
        frm.btnFilter.PerformClick()

        ' Only the years 1992 and 1995 pass the filter, and the NULL year does not. The largest ID
        ' stays 7 because RsGetMaxValue reads the whole table, not the filtered view.
        Assert.Equal({"1 ΑΛΕΞΙΟΥ ΜΑΡΙΑ 1992", "4 ΠΑΠΑΔΟΠΟΥΛΟΣ ΝΙΚΟΣ 1995"}, Listed())
        Assert.Equal("2", frm.LblSynolo.Text)
        Assert.Equal("7", frm.LblMaxID.Text)
        Assert.True(frm.LblFilter.Visible)

        frm.btnRefresh.PerformClick()
        Assert.Equal(4, Listed().Length)
        Assert.False(frm.LblFilter.Visible)
    End Sub

    <Fact>
    Public Sub Duplicates_ListsTheSurnamesFoundTwice_OrSaysThereAreNone()
        Start()
        Answer("OK")
        frm.btnFindDoubleEpwnymo.PerformClick()
        Assert.Equal("Διπλά Επώνυμα :|ΠΑΠΑΔΟΠΟΥΛΟΣ" & vbNewLine, Shown)

        ' Under the filter only one ΠΑΠΑΔΟΠΟΥΛΟΣ remains, and RsFindDuplicates works on the view,
        ' so none are reported.
        frm.btnFilter.PerformClick()
        Answer("OK")
        frm.btnFindDoubleEpwnymo.PerformClick()
        Assert.Equal("Διπλές τιμές|Δεν βρέθηκαν διπλά Επώνυμα", Shown)
    End Sub

    <Fact>
    Public Sub Start_WithNoDatabase_ShowsTheErrorAndCloses()
        ' The file is removed before Show opens it, so the expected result is the data-error box
        ' and a disposed form.
        File.Delete("ΜΑΘΗΤΕΣ.MDB")
        Answer("OK")
        frm.Show()

        Assert.StartsWith("Σφάλμα δεδομένων|", Shown)
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Save_ThatFails_ShowsTheDatabaseError()
        Start()
        ' The table is dropped after it has been loaded, so saving the new row fails; the second
        ' Answer handles the error box.
        Sql("drop table ΜΑΘΗΤΕΣ;")
        Answer("OK", Sub(d) CType(d, frmAddNewEdit).Epwnymo = "ΝΕΟΣ")
        Answer("OK")
        frm.btnAddNew.PerformClick()

        Assert.StartsWith("Σφάλμα δεδομένων|", Shown)
    End Sub

    <Fact>
    Public Sub YearField_RefusesANonNumber_AcceptsABlank()
        Start()
        Dim Refused, BlankAccepted As Boolean
        ' The fill runs while the dialog is open. It queues OK for the message box that validation
        ' shows, checks both years, and then leaves through Ακύρωση, so nothing is saved and the
        ' list keeps 4 rows.
        Answer("Ακύρωση", Sub(d)
                              CType(d, frmAddNewEdit).EtosGennisis = "abc"
                              Answer("OK")
                              Refused = Not d.ValidateChildren()
                              CType(d, frmAddNewEdit).EtosGennisis = ""
                              BlankAccepted = d.ValidateChildren()
                          End Sub)
        frm.btnAddNew.PerformClick()

        Assert.True(Refused)
        Assert.Equal("Ετος γέννησης|Πρέπει να δώσετε έγκυρο έτος", Shown)
        Assert.True(BlankAccepted)
        Assert.Equal(4, Listed().Length)
    End Sub

End Class
