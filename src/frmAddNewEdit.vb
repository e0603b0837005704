''' <summary>
''' Holds three text fields behind string properties that read and write the text boxes directly.
''' The caller sets EditMode before showing the form. On load, AddNew mode clears all three boxes.
''' Validation keeps focus in the year box until it is empty or converts to an Integer.
''' </summary>
Public Class frmAddNewEdit

    Public Sub New(ByVal strTitle As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Text = strTitle

    End Sub

#Region "Public Api"

    Public Enum EditModeEnum
        AddNew = 1
        Edit = 2
    End Enum

    ''' <summary>
    ''' This auto-property defaults to 0, which matches neither member, so Load clears nothing
    ''' unless the caller sets AddNew.
    ''' </summary>
    Public Property EditMode() As EditModeEnum

    Public Property Epwnymo() As String
        Get
            Return txtEpwnymo.Text
        End Get
        Set(ByVal Value As String)
            txtEpwnymo.Text = Value
        End Set
    End Property

    Public Property Onoma() As String
        Get
            Return txtOnoma.Text
        End Get
        Set(ByVal Value As String)
            txtOnoma.Text = Value
        End Set
    End Property

    Public Property EtosGennisis() As String
        Get
            Return txtEtosGen.Text
        End Get
        Set(ByVal Value As String)
            txtEtosGen.Text = Value
        End Set
    End Property

#End Region

    Private Sub frmAddNewEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In AddNew mode this wipes any values set through the properties before the form loaded.
        If Me.EditMode = EditModeEnum.AddNew Then
            txtEpwnymo.Text = ""
            txtOnoma.Text = ""
            txtEtosGen.Text = ""
        End If
    End Sub

    Private Sub txtEtosGen_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEtosGen.Validating
        If txtEtosGen.Text.Length = 0 Then
            'allow inxeresto etos genniseos
        Else
            Dim nYear As Integer
            Try
                ' This accepts any text CInt can convert, such as "1985"; no range of years is
                ' checked.
                nYear = CInt(txtEtosGen.Text)
            Catch
                MsgBox("Πρέπει να δώσετε έγκυρο έτος", MsgBoxStyle.Exclamation, "Ετος γέννησης")
                txtEtosGen.Select()
                ' Cancelling keeps focus here until the text is emptied or made numeric.
                e.Cancel = True
            End Try
        End If
    End Sub
End Class
