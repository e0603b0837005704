Imports clsDataManager

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Declarations / Entry Point "

    Private strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0; " & _
                                "Data Source=ΜΑΘΗΤΕΣ.MDB"
    Private DatMaqhtes As New clsDataManager.clsDataManager

    <STAThread()> _
    Shared Sub Main()
        Application.Run(New frmMain)
    End Sub

#End Region

#Region " Form Events "

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handler is attached before Open so that errors raised while opening reach the
        ' message box. It is removed again in OnClosing.
        AddHandler DatMaqhtes.OnDataError, AddressOf Me.DatMaqhtes_OnError
        'Ανοίγει τη Βάση και το Recordset.
        'Το string φέρνει όλες τις εγγραφές του πίνακα ΜΑΘΗΤΕΣ (δίνεται αυξουσα δ/αξη στην ΕΠΩΝΥΜΟ και μετά στο ΟΝΟΜΑ)
        If DatMaqhtes.Open(strConn, _
                           "Select * from ΜΑΘΗΤΕΣ order by ΕΠΩΝΥΜΟ,ΟΝΟΜΑ", CommandType.Text) = False Then
            ' The form closes if the database cannot be opened, and Exit Sub stops anything else
            ' in Load from running.
            Me.Close()
            Exit Sub
        End If

    End Sub

    Private Sub DatMaqhtes_OnError(ByVal ErrorMsg As String)
        MsgBox(ErrorMsg, MsgBoxStyle.Critical, "Σφάλμα δεδομένων")
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' The filter is cleared and the label hidden before FillList, because FillList reads
        ' objDataView and would otherwise show only the filtered rows.
        DatMaqhtes.RsRefresh()
        DatMaqhtes.RsFilter("")
        LblFilter.Visible = False
        FillList()
    End Sub

#End Region

#Region " Button Events (Add/Delete/Edit/Find/Filter)"


    'Βοηθητική sub για το γέμισμα του listbox
    Private Sub FillList()
        Dim i As Integer
        ' List row i is view row i. Edit and delete pass the list index straight to RsGetRow and
        ' RsDeleteRow, so the list must keep this order and row count.
        Dim Count As Integer = DatMaqhtes.RsCount
        Dim Str As String

        LstNames.Items.Clear()

        'Προσπέλαση βάσης μέσω Dataview.
        With DatMaqhtes.objDataView
            For i = 0 To Count - 1
                Str = .Item(i).Item("ID") & " " & _
                      .Item(i).Item("ΕΠΩΝΥΜΟ") & " " & _
                      .Item(i).Item("ΟΝΟΜΑ") & " " & _
                      .Item(i).Item("ΕΤΟΣ_ΓΕΝΝΗΣΗΣ")

                LstNames.Items.Add(Str)
            Next
        End With

        'Ενημέρωση
        UpdateSynolo()
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click

        If DatMaqhtes.AllowAdd = False Then
            MsgBox("Δεν επιτρέπεται να κάνετε εισαγωγές", MsgBoxStyle.Information, "Εισαγωγή μαθητή")
            Exit Sub
        End If

        'Με αντικείμενο class frmAddNewEdit αδειάζω τα πεδία στην περίπτωση Εισαγωγής
        Dim frmNewName As New frmAddNewEdit("Νέος μαθητής")

        Try

            'Αποστολή State στη Form για καθορισμό Mode (AddNew ή Edit)
            frmNewName.EditMode = frmAddNewEdit.EditModeEnum.AddNew

            'Εμφανίζει τα πεδία να συμπληρώσω ανάλογα με την DB
            frmNewName.ShowDialog(Me)

            'Αν DialogResult = OK τότε
            If frmNewName.DialogResult = DialogResult.OK Then
                'Νέα εγγραφή με τον επόμενο κωδικό και τις τιμές της Form
                Dim ID As Integer = CInt(DatMaqhtes.RsGetMaxValue("ID") + 1)
                ' New ID is the current highest ID plus one, e.g. highest 41 gives 42. If
                ' RsGetMaxValue returns -1 for an empty table, as DisplayMaxID assumes, the first
                ' student gets ID 0.
                Dim NewRow As DataRowView = DatMaqhtes.RsAddNewRow()

                NewRow.Item("ID") = ID
                NewRow.Item("ΕΠΩΝΥΜΟ") = SetDBValue(frmNewName.Epwnymo)
                NewRow.Item("ΟΝΟΜΑ") = SetDBValue(frmNewName.Onoma)
                NewRow.Item("ΕΤΟΣ_ΓΕΝΝΗΣΗΣ") = SetDBValue(frmNewName.EtosGennisis)
                ' EndEdit commits the new row before RsUpdate writes the changes to the database.
                NewRow.EndEdit()

                'Αποθήκευση στη Βάση
                DatMaqhtes.RsUpdate(False)
                FillList()
            End If
        Catch
            MsgBox("Πρόβλημα στην εισαγωγή της εγγραφής", MsgBoxStyle.Critical, "Εισαγωγή εγγραφής")
        Finally
            'Κλείνει η Form
            frmNewName.Dispose()
        End Try
    End Sub

    Private Sub btnEditRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditRow.Click

        If DatMaqhtes.AllowEdit = False Then
            MsgBox("Δεν επιτρέπεται να κάνετε διορθώσεις", MsgBoxStyle.Information, "Διόρθωση μαθητή")
            Exit Sub
        End If

        Dim Position As Integer
        Position = LstNames.SelectedIndex

        If Position < 0 Then
            MsgBox("Πρέπει να επιλέξετε έναν μαθητή πρώτα", MsgBoxStyle.Information, "Διόρθωση μαθητή")
            Exit Sub
        End If

        'Με αντικείμενο class frmAddNewEdit γεμίζω τα πεδία στην περίπτωση Διόρθωσης
        Dim frmEditName As New frmAddNewEdit("Διόρθωση μαθητή")

        Try
            'Παίρνει τιμές από την τρέχουσα επιλεγμένη εγγραφή (του ΜΑΘΗΤΗ που επιλέχθηκε από το LstNames)
            Dim EditRow As DataRowView = DatMaqhtes.RsGetRow(LstNames.SelectedIndex)

            ' GetDBValue turns NULL into an empty string for the form, and SetDBValue turns an
            ' empty string back into NULL, so a blank field stays NULL after editing.
            frmEditName.Epwnymo = GetDBValue(EditRow.Item("ΕΠΩΝΥΜΟ"))
            frmEditName.Onoma = GetDBValue(EditRow.Item("ΟΝΟΜΑ"))
            frmEditName.EtosGennisis = GetDBValue(EditRow.Item("ΕΤΟΣ_ΓΕΝΝΗΣΗΣ"))

            'Αποστολή State στη Form για καθορισμό Mode (AddNew ή Edit)
            frmEditName.EditMode = frmAddNewEdit.EditModeEnum.Edit

            'Εμφανίζει την Form με τα πεδία να συμπληρώσω ανάλογα με την DB
            frmEditName.ShowDialog(Me)

            'Αν DialogResult = OK τότε
            If frmEditName.DialogResult = DialogResult.OK Then
                'Διόρθωση της τρέχουσας εγγραφής με τις τιμές της Form
                EditRow.BeginEdit()
                EditRow.Item("ΕΠΩΝΥΜΟ") = SetDBValue(frmEditName.Epwnymo)
                EditRow.Item("ΟΝΟΜΑ") = SetDBValue(frmEditName.Onoma)
                EditRow.Item("ΕΤΟΣ_ΓΕΝΝΗΣΗΣ") = SetDBValue(frmEditName.EtosGennisis)
                EditRow.EndEdit()

                'Αποθήκευση στη Βάση
                DatMaqhtes.RsUpdate(False)
                FillList()
                ' FillList cleared the list, so the selection is restored here by its old index.
                LstNames.SelectedIndex = Position
            End If

        Catch
            MsgBox("Πρόβλημα στην διόρθωση της εγγραφής", MsgBoxStyle.Critical, "Διόρθωση εγγραφής")
        Finally
            'Κλείνει η Form
            frmEditName.Dispose()
        End Try
    End Sub

    Private Sub btnDeleteRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteRow.Click

        If DatMaqhtes.AllowDelete = False Then
            MsgBox("Δεν επιτρέπεται να κάνετε διαγραφές", MsgBoxStyle.Information, "Διαγραφή μαθητή")
            Exit Sub
        End If

        Dim Position As Integer
        Position = LstNames.SelectedIndex
        'Επιβεβαίωση ότι ο χρήστης θέλει να σβήσει
        If Position > -1 Then
            'Ρώταμε αν θέλει να διαγράψει

            If MsgBox("Να διαγραφεί ο μαθητής που επιλέξατε;", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Διαγραφή") = MsgBoxResult.Yes Then
                'Καλούμε το αντίστοιχο method του  DatMaqhtes επομένως, διαγράφουμε
                DatMaqhtes.RsDeleteRow(Position)

                'Ανανέωση της Βάσης
                DatMaqhtes.RsUpdate(False)
                FillList()
            End If
        End If
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click

        'Δίνει τα 2 παρακάτω οτιδήποτε και να είναι γραμμένο στο InputBox(για Εύρεση)
        '1ον Nα αγνοήσει τα ζητούμενα (Με ή Χωρίς τόνο όταν αυτό ζητηθεί)
        '2ον Να βρει αυτό που ζητήθηκε (πλήρης λέξη ή αρχικά γράμματα)

        DatMaqhtes.MatchCaseForString = False
        ' Search ignores case and matches any surname that starts with the text typed in.
        DatMaqhtes.FindTypeForString = clsDataManager.clsDataManager.FindTypeForStringEnum.ByFindType_StartsWith

        Dim pointer As Integer
        Dim FindName As String
        'Εισαγωγή του Επωνύμου προς Εύρεση
        FindName = InputBox("Δώσε ολόκληρο ή τα αρχικά γράμματα του επωνύμου του μαθητή", "Ευρεση")
        'Σε περίπτωση που πατηθεί Cancel ή αφεθεί Κενό, εξέρχεται
        If FindName.Length <= 0 Then Exit Sub

        'Χρήση Method της Datmaqhtes για Εύρεση βάσει της παραπάνω εισαγωγής.
        pointer = DatMaqhtes.RsFind(New Object() {"ΕΠΩΝΥΜΟ", FindName})

        If pointer > -1 Then
            LstNames.SelectedIndex = pointer
        Else
            MsgBox("Δεν βρέθηκε")
        End If

    End Sub

    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        ' The filter expression keeps only students born in 1990 or later. LblFilter shows that
        ' the list is filtered, and Refresh clears it.
        DatMaqhtes.RsFilter("ΕΤΟΣ_ΓΕΝΝΗΣΗΣ>=1990")
        FillList()
        LblFilter.Visible = True
    End Sub

#End Region

#Region " Private Methods "
    'Προβάλει το Πλήθος
    Private Sub UpdateSynolo()
        ' The count shown here matches the rows FillList just listed.
        LblSynolo.Text = DatMaqhtes.RsCount
        DisplayMaxID()
    End Sub

    'Προβάλει το MaxID
    Private Sub DisplayMaxID()
        'Max ID στη DB
        Dim MaxID As Integer = CInt(DatMaqhtes.RsGetMaxValue("ID"))
        'Αν είναι > -1, εμφάνισέ το. Αλλιώς, τιποτα γιατί η DB είναι άδεια
        LblMaxID.Text = IIf(MaxID > -1, MaxID, "")
    End Sub

    Private Sub btnFindDoubleEpwnymo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindDoubleEpwnymo.Click
        Dim arrDupl() As Object
        Dim i As Integer
        Dim strDupl As String

        ' Returns Nothing when there are no duplicates. Otherwise each surname is shown on its own
        ' line.
        arrDupl = DatMaqhtes.RsFindDuplicates("ΕΠΩΝΥΜΟ")

        If Not arrDupl Is Nothing Then
            strDupl = ""
            For i = 0 To arrDupl.Length - 1
                strDupl = strDupl & CType(arrDupl(i), String) & vbNewLine
            Next
            MsgBox(strDupl, MsgBoxStyle.Information, "Διπλά Επώνυμα :")
        Else
            MsgBox("Δεν βρέθηκαν διπλά Επώνυμα", MsgBoxStyle.Information, "Διπλές τιμές")
        End If

    End Sub

#End Region

#Region " Exit / Clean Up "

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The data manager is closed and the handler removed after the base closing logic has run.
        MyBase.OnClosing(e)
        DatMaqhtes.Close()
        RemoveHandler DatMaqhtes.OnDataError, AddressOf Me.DatMaqhtes_OnError
    End Sub

#End Region

#Region " DB Conversion Function "

    ''' <summary>
    ''' An empty string is stored as NULL rather than as an empty text value.
    ''' </summary>
    Private Function SetDBValue(ByVal value As String) As Object
        If value.Length = 0 Then
            Return System.DBNull.Value
        Else
            Return value
        End If
    End Function

    ''' <summary>
    ''' NULL becomes an empty string so the form's text fields never receive DBNull.
    ''' </summary>
    Private Function GetDBValue(ByVal value As Object) As Object
        If Convert.IsDBNull(value) Then
            Return ""
        Else
            Return value
        End If
    End Function

#End Region

   
End Class
