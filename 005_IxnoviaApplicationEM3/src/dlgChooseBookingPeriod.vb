''' <summary>
''' Lets the user pick a booking period from the MandateZusa object's BookingPeriodView. On OK, the
''' selected date is written to ChosenBookingPeriod and the dialog closes with DialogResult.OK.
''' Cancel closes without changing it.
''' </summary>
Public Class dlgChooseBookingPeriod
    Private _mandateZUSA As MandateZusa = Nothing
    Private _formClosing As Boolean = False

    Friend Sub New(ByVal logicObject As MandateZusa)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        CenterToParent()
        Me.KeyPreview = True

        _mandateZUSA = logicObject

        AddHandler ComboBoxBookingPeriod.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxBookingPeriod.LostFocus, AddressOf FormsStandards.ControlLostFocus

        With ComboBoxBookingPeriod
            ' The combo shows the BookingPeriod text, but SelectedValue returns the
            ' BookingPeriodDate column, which OK_Button_Click converts with CDate.
            .DataSource = Me._mandateZUSA.BookingPeriodView
            .DisplayMember = "BookingPeriod"
            .ValueMember = "BookingPeriodDate"
        End With
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

        Me._formClosing = True

        Try
            Me._mandateZUSA.ChosenBookingPeriod = CDate(ComboBoxBookingPeriod.SelectedValue)
        Catch ex As Exception
            ' A failed conversion or assignment is shown through message 205, and the dialog still
            ' closes with OK below.
            Converter.Messenger.Message(205).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        DialogResult = Windows.Forms.DialogResult.OK

        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click

        Me._formClosing = True

        DialogResult = Windows.Forms.DialogResult.Cancel

        Close()
    End Sub

End Class
