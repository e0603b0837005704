'Κλάση πρόσβασης δεδομένων: ένας πίνακας (Recordset) πάνω σε DataView, μέσω των ουδέτερων
'κλάσεων του ADO.NET (System.Data.Common), ώστε να δουλεύει με OleDb ή με άλλο provider.
Public Class clsDataManager

#Region " Declarations "

    Public Enum FindTypeForStringEnum
        ByFindType_StartsWith
    End Enum

    Public Event OnDataError(ByVal ErrorMsg As String)

    'Οι γραμμές που βλέπει ο χρήστης, με τη σειρά του SQL.
    Public objDataView As DataView

    Public MatchCaseForString As Boolean
    Public FindTypeForString As FindTypeForStringEnum

    Private objConnection As DbConnection
    Private objAdapter As DbDataAdapter
    Private objTable As DataTable

#End Region

#Region " Open / Refresh / Update / Close "

    'Ο provider δίνεται από το appSettings "DataProvider" του προγράμματος, αλλιώς System.Data.OleDb.
    Public Function Open(ByVal ConnectionString As String, ByVal SQL As String, _
                         ByVal CommandType As CommandType) As Boolean
        Try
            Dim Provider As String = ConfigurationManager.AppSettings("DataProvider")
            Dim Factory As DbProviderFactory = DbProviderFactories.GetFactory(If(Provider, "System.Data.OleDb"))

            objConnection = Factory.CreateConnection()
            objConnection.ConnectionString = ConnectionString

            objAdapter = Factory.CreateDataAdapter()
            objAdapter.SelectCommand = objConnection.CreateCommand()
            objAdapter.SelectCommand.CommandText = SQL
            objAdapter.SelectCommand.CommandType = CommandType

            'Ο CommandBuilder φτιάχνει τα Insert/Update/Delete για το RsUpdate.
            Dim Builder As DbCommandBuilder = Factory.CreateCommandBuilder()
            Builder.DataAdapter = objAdapter

            objTable = New DataTable
            objAdapter.Fill(objTable)
            objDataView = New DataView(objTable)
            Return True
        Catch ex As Exception
            RaiseEvent OnDataError(ex.Message)
            Return False
        End Try
    End Function

    Public Sub RsRefresh()
        Try
            objTable.Clear()
            objAdapter.Fill(objTable)
        Catch ex As Exception
            RaiseEvent OnDataError(ex.Message)
        End Try
    End Sub

    'Γράφει στη Βάση τις νέες, διορθωμένες και διαγραμμένες γραμμές. Με True ξαναδιαβάζει τις γραμμές.
    Public Sub RsUpdate(ByVal Refresh As Boolean)
        Try
            objAdapter.Update(objTable)
            If Refresh Then RsRefresh()
        Catch ex As Exception
            RaiseEvent OnDataError(ex.Message)
        End Try
    End Sub

    Public Sub Close()
        If Not objConnection Is Nothing Then objConnection.Close()
    End Sub

#End Region

#Region " Rows "

    Public ReadOnly Property RsCount() As Integer
        Get
            Return objDataView.Count
        End Get
    End Property

    Public ReadOnly Property AllowAdd() As Boolean
        Get
            Return objDataView.AllowNew
        End Get
    End Property

    Public ReadOnly Property AllowEdit() As Boolean
        Get
            Return objDataView.AllowEdit
        End Get
    End Property

    Public ReadOnly Property AllowDelete() As Boolean
        Get
            Return objDataView.AllowDelete
        End Get
    End Property

    '"" καθαρίζει το φίλτρο.
    Public Sub RsFilter(ByVal Filter As String)
        objDataView.RowFilter = Filter
    End Sub

    Public Function RsAddNewRow() As DataRowView
        Return objDataView.AddNew()
    End Function

    Public Function RsGetRow(ByVal Index As Integer) As DataRowView
        Return objDataView(Index)
    End Function

    Public Sub RsDeleteRow(ByVal Index As Integer)
        objDataView.Delete(Index)
    End Sub

#End Region

#Region " Find "

    'Η μεγαλύτερη τιμή του πεδίου σε όλο τον πίνακα (όχι μόνο στο φίλτρο). -1 αν ο πίνακας είναι άδειος.
    Public Function RsGetMaxValue(ByVal FieldName As String) As Object
        Dim MaxValue As Object = objTable.Compute("Max([" & FieldName & "])", "")
        Return If(Convert.IsDBNull(MaxValue), -1, MaxValue)
    End Function

    'Criteria = {πεδίο, κείμενο}. Η θέση στο objDataView της πρώτης γραμμής που το πεδίο της αρχίζει
    'από το κείμενο (χωρίς MatchCaseForString: χωρίς διάκριση πεζών/κεφαλαίων και τόνων). -1 αν καμία.
    Public Function RsFind(ByVal Criteria As Object()) As Integer
        Dim Options As CompareOptions = If(MatchCaseForString, CompareOptions.None, _
                                           CompareOptions.IgnoreCase Or CompareOptions.IgnoreNonSpace)
        For i As Integer = 0 To objDataView.Count - 1
            If CultureInfo.CurrentCulture.CompareInfo.IsPrefix(Convert.ToString(objDataView(i)(Criteria(0))), _
                                                               Criteria(1), Options) Then Return i
        Next
        Return -1
    End Function

    'Οι τιμές του πεδίου που υπάρχουν πάνω από μία φορά στις γραμμές του objDataView, από μία φορά η καθεμία.
    'Nothing αν δεν υπάρχουν.
    Public Function RsFindDuplicates(ByVal FieldName As String) As Object()
        Dim Duplicates = (From Row As DataRowView In objDataView _
                          Where Not Convert.IsDBNull(Row(FieldName)) _
                          Group By Value = Row(FieldName) Into Count() _
                          Where Count > 1 Select Value).ToArray()
        Return If(Duplicates.Length = 0, Nothing, Duplicates)
    End Function

#End Region

End Class
