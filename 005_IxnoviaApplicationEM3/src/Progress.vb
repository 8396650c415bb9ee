Public Class Progress


#Region "Events"
    ''' <summary>
    ''' Verarbeitung vom Benutzer abbrechen lassen.
    ''' </summary>
    Friend Event ProcessCanceled()
#End Region
#Region "Constructor"
    ''' <summary>
    ''' New
    ''' </summary>
    ''' <param name="Parent">Session</param>
    ''' <param name="message">Tooltip Start</param>
    ''' <param name="min">Minimum</param>
    ''' <param name="max">Maximum</param>
    ''' <param name="showCancelButton">Show CancelButton</param>
    Friend Sub New(ByVal Parent As Session, ByVal message As String, ByVal min As Integer, ByVal max As Integer, ByVal showCancelButton As Boolean)
        InitializeComponent()
        Me.TopLevel = True
        Me.TopMost = True
        Me.DoubleBuffered = True
        Me.CenterToScreen()

        If showCancelButton = True Then
            Me.ButtonCancel.Visible = True
        Else
            Me.ButtonCancel.Visible = False
        End If

        Dim y As Integer = Me.LabelMessage.Location.Y
        Dim oldHeight As Integer = Me.LabelMessage.Height
        Me.LabelMessage.AutoSize = True
        Me.LabelMessage.Text = message

        ' Vergrößert der Text die Box, muss die Position angepasst werden.
        If Me.LabelMessage.Height > oldHeight Then
            ' The auto-sized label is moved up by however much it grew, so its bottom edge stays
            ' put. For example, with Y 32 and designer height 32, growth to 50 moves it to Y 14.
            Me.LabelMessage.Location = New System.Drawing.Point(Me.LabelMessage.Location.X, y - (Me.LabelMessage.Height - oldHeight))
        End If


        ' This guarantees a range of at least one. With min 5 and max 5, max becomes 6.
        If max <= min Then
            max = min + 1
        End If

        With Me.IxnoviaProgressBar1
            .Minimum = min
            .Maximum = max
            .Value = min
        End With
        ' Force a WM_PAINT Message. It forces the form to be repainted now. 
        Me.Refresh()

        Me.TopMost = True
        Me.Refresh()
    End Sub

#End Region

#Region "Properties"
    Friend Property Message() As String
        Get
            If Not (Me.LabelMessage Is Nothing) Then
                Return Me.LabelMessage.Text
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            Try
                ' Text changes only on the UI thread. A call from another thread skips the update
                ' and still runs DoEvents.
                If (Me.LabelMessage.InvokeRequired = False) Then

                    'Das Label ist etwas genauer als im Designer zu sehen. Es muss nach oben gezogen werden.
                    Dim y As Integer = Me.LabelMessage.Location.Y
                    Dim oldHeight As Integer = Me.LabelMessage.Height

                    Me.LabelMessage.AutoSize = True
                    Me.LabelMessage.Text = value

                    ' Vergrößert der Text die Box, muss die Position angepasst werden.
                    If Me.LabelMessage.Height > oldHeight Then
                        Me.LabelMessage.Location = New System.Drawing.Point(Me.LabelMessage.Location.X, y - (Me.LabelMessage.Height - oldHeight))
                    End If

                    Me.LabelMessage.Update()
                End If
            Catch ex As Exception
                'Sleep
            End Try

            ' DoEvents processes queued input, including a Cancel click, while the caller's job
            ' blocks the UI thread.
            My.Application.DoEvents()
        End Set
    End Property
    ''' <summary>
    ''' Pointer Minimum
    ''' </summary>
    Friend Property Min As Integer
        Get
            Return Me.IxnoviaProgressBar1.Minimum
        End Get
        Set(ByVal value As Integer)
            Me.IxnoviaProgressBar1.Minimum = value
        End Set
    End Property
    ''' <summary>
    ''' Pointer Maximum
    ''' </summary>
    Friend Property [Max]() As Integer
        Get
            Return Me.IxnoviaProgressBar1.Maximum
        End Get
        Set(ByVal value As Integer)
            Me.IxnoviaProgressBar1.Maximum = value
        End Set
    End Property
    ''' <summary>
    ''' Status Pointer
    ''' </summary>
    Friend Property ProgressValue As Integer
        Get
            If Not (Me.IxnoviaProgressBar1 Is Nothing) Then
                Return Me.IxnoviaProgressBar1.Value
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' Values above Max are clamped to Max. Negative values leave the bar unchanged.
            If value > Max Then
                value = Max
            End If

            If value >= 0 Then
                Try
                    'Wieso sollte der Slider nicht aktualsiert werden, wenn der Slider größer wird.
                    Dim oldValue As Integer = Me.IxnoviaProgressBar1.Value
                    Me.IxnoviaProgressBar1.Value = value
                    If Me.IxnoviaProgressBar1.InvokeRequired = False Then
                        If value > oldValue Then
                            Me.IxnoviaProgressBar1.Refresh()
                            Me.LabelMessage.Refresh()
                        End If
                    End If
                Catch ex As Exception
                    'Sleep
                End Try
            End If
            ' Messages are pumped only while Cancel is visible. Without the button, updates do not
            ' process input.
            If ShowCancelButton = True Then
                My.Application.DoEvents()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Abbrechen Button zeigen
    ''' </summary>
    ''' <remarks>Der ist zwar auch auf ProgressForm vorhanden, wird aber versteckt</remarks>
    Friend Property ShowCancelButton As Boolean
        Get
            Return ButtonCancel.Visible
        End Get
        Set(value As Boolean)
            ButtonCancel.Visible = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Hat der Nutzer einen Abbruch ausgelöst.
    ''' </summary>
    Friend ReadOnly Property CancelButtonPressed As Boolean
        Get
            Return Me._myCancelButtonPressed
        End Get

    End Property
#End Region
#Region "Events"
    ''' <summary>
    ''' Forces a repaint once the window appears, so the message and bar are visible before blocking
    ''' work continues.
    ''' </summary>
    Private Sub FrmProgress_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown

        Me.LabelMessage.Refresh()
        Me.IxnoviaProgressBar1.Refresh()
        My.Application.DoEvents()

        Me.Refresh()
        Me.BackColor = Me.BackColor
        Me.Refresh()

    End Sub

#End Region
    ' If the user presses the Cancel button in the form, the form sets
    ' this flag to indicate that the operation is to be canceled.
    Dim _myCancelButtonPressed As Boolean = False 'Was Canceled.
    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As  _
    System.EventArgs) Handles ButtonCancel.Click

        ' Set the flag to indicate to the dialog's owner
        ' that the operation is to be canceled.
        _myCancelButtonPressed = True
        ' The flag is set before the event, so both handlers and later CancelButtonPressed reads
        ' see it. Nothing in this class resets it.
        RaiseEvent ProcessCanceled()
    End Sub

End Class
