Partial Class frmMain

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LstNames As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblSynolo As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblMaxID As System.Windows.Forms.Label
    Friend WithEvents btnEditRow As System.Windows.Forms.Button
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents btnFilter As System.Windows.Forms.Button
    Friend WithEvents btnDeleteRow As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnFindDoubleEpwnymo As System.Windows.Forms.Button
    Friend WithEvents LblFilter As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LstNames = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.LblSynolo = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LblMaxID = New System.Windows.Forms.Label
        Me.btnFind = New System.Windows.Forms.Button
        Me.btnFilter = New System.Windows.Forms.Button
        Me.LblFilter = New System.Windows.Forms.Label
        Me.btnAddNew = New System.Windows.Forms.Button
        Me.btnDeleteRow = New System.Windows.Forms.Button
        Me.btnEditRow = New System.Windows.Forms.Button
        Me.btnFindDoubleEpwnymo = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LstNames
        '
        Me.LstNames.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.LstNames.ForeColor = System.Drawing.Color.Blue
        Me.LstNames.Location = New System.Drawing.Point(16, 32)
        Me.LstNames.Name = "LstNames"
        Me.LstNames.Size = New System.Drawing.Size(280, 199)
        Me.LstNames.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Μαθητές :"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(312, 16)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(128, 40)
        Me.btnRefresh.TabIndex = 2
        Me.btnRefresh.Text = "Ανανέωση (Γέμισε το ListBox από τη Βάση)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 240)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Πλήθος :"
        '
        'LblSynolo
        '
        Me.LblSynolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.LblSynolo.Location = New System.Drawing.Point(64, 240)
        Me.LblSynolo.Name = "LblSynolo"
        Me.LblSynolo.Size = New System.Drawing.Size(64, 23)
        Me.LblSynolo.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 272)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 40)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Μεγαλύτερος κωδικός χρήσης στον πίνακα :"
        '
        'LblMaxID
        '
        Me.LblMaxID.Location = New System.Drawing.Point(136, 280)
        Me.LblMaxID.Name = "LblMaxID"
        Me.LblMaxID.Size = New System.Drawing.Size(32, 24)
        Me.LblMaxID.TabIndex = 6
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(312, 72)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(128, 24)
        Me.btnFind.TabIndex = 7
        Me.btnFind.Text = "Εύρεση μαθητή"
        '
        'btnFilter
        '
        Me.btnFilter.Location = New System.Drawing.Point(312, 256)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(128, 48)
        Me.btnFilter.TabIndex = 8
        Me.btnFilter.Text = "Φίλτρο (όσοι γεννήθηκαν μετά ή το 1990)"
        '
        'LblFilter
        '
        Me.LblFilter.Location = New System.Drawing.Point(240, 232)
        Me.LblFilter.Name = "LblFilter"
        Me.LblFilter.Size = New System.Drawing.Size(56, 24)
        Me.LblFilter.TabIndex = 9
        Me.LblFilter.Text = "(Φίλτρο)"
        Me.LblFilter.Visible = False
        '
        'btnAddNew
        '
        Me.btnAddNew.Location = New System.Drawing.Point(312, 112)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(120, 32)
        Me.btnAddNew.TabIndex = 10
        Me.btnAddNew.Text = "Εισαγωγή μαθητή"
        '
        'btnDeleteRow
        '
        Me.btnDeleteRow.Location = New System.Drawing.Point(312, 192)
        Me.btnDeleteRow.Name = "btnDeleteRow"
        Me.btnDeleteRow.Size = New System.Drawing.Size(120, 32)
        Me.btnDeleteRow.TabIndex = 11
        Me.btnDeleteRow.Text = "Διαγραφή μαθητή"
        '
        'btnEditRow
        '
        Me.btnEditRow.Location = New System.Drawing.Point(312, 152)
        Me.btnEditRow.Name = "btnEditRow"
        Me.btnEditRow.Size = New System.Drawing.Size(120, 32)
        Me.btnEditRow.TabIndex = 12
        Me.btnEditRow.Text = "Διόρθωση μαθητή"
        '
        'btnFindDoubleEpwnymo
        '
        Me.btnFindDoubleEpwnymo.Location = New System.Drawing.Point(304, 320)
        Me.btnFindDoubleEpwnymo.Name = "btnFindDoubleEpwnymo"
        Me.btnFindDoubleEpwnymo.Size = New System.Drawing.Size(152, 24)
        Me.btnFindDoubleEpwnymo.TabIndex = 31
        Me.btnFindDoubleEpwnymo.Text = "Ευρεση διπλών Επωνύμων"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(464, 357)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnFindDoubleEpwnymo, Me.btnEditRow, Me.btnDeleteRow, Me.btnAddNew, Me.LblFilter, Me.btnFilter, Me.btnFind, Me.LblMaxID, Me.Label3, Me.LblSynolo, Me.Label2, Me.btnRefresh, Me.Label1, Me.LstNames})
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "clsDataManager Test"
        Me.ResumeLayout(False)

    End Sub

End Class
