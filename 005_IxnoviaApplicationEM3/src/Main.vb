Imports Ixnovia.GUI.SplashScreen
Imports ixnoviaUniversal

''' <summary>
''' Main window of the program. It hosts the navigation tree in the left panel and shows the form
''' chosen in the tree inside the right panel. A scope combo switches between the general settings
''' and the per-mandate work, and a mandate combo picks which session the converter opens. Almost
''' every path goes through _converter and the currently held _session, and the combo handlers are
''' guarded by the flags below so that changes the code makes itself do not start a second mandate
''' or scope switch.
''' </summary>
Public Class Main

#Region "Class Variables"

    ''' <summary>
    ''' Created in Main_Load and used by almost every member afterwards for settings, licence,
    ''' mandate list and the current session. Code that runs after Main_Load assumes it is not
    ''' Nothing; only FormClosing checks it, because Load may have failed before the rest was set
    ''' up.
    ''' </summary>
    Private _converter As Converter = Nothing
    ''' <summary>
    ''' The form's own reference to the open mandate session. Session event handlers are attached to
    ''' the object held here, so RemoveSessionHandler must run before this field is replaced.
    ''' ShowMandate compares it with _converter.Session to tell whether a new session was actually
    ''' created.
    ''' </summary>
    Private _session As Session = Nothing

    Private _mainTreeView As MainTreeView = Nothing

    '' Die Objekte für die Comboboxen
    Private _mandateInnerComboBox As ComboBox = Nothing
    ''' <summary>
    ''' Starts at None so that the first scope selection in Main_Load is never skipped as unchanged.
    ''' The scope handler ignores an equal scope only when the current one is not None.
    ''' </summary>
    Private _currentScope As Scope = Scope.None
    Private _currentDataSet As DataBase = Nothing

    Private _scopeInnerComboBox As ComboBox = Nothing

    ''' <summary>
    ''' At most one progress window exists at a time. ProgressInitEventHandler closes any previous
    ''' one before creating a new one, and ProgressEndEventHandler disposes it and sets this field
    ''' back to Nothing.
    ''' </summary>
    Private _progress As Progress = Nothing
    ''' <summary>
    ''' One-shot value. ShowZusaEventHandler stores a period here, and LoadPanel hands it to the
    ''' next FrmMandateZUSA it loads and then resets it to Date.MaxValue. Date.MaxValue therefore
    ''' means that no period is pending.
    ''' </summary>
    Private _zusaTimePeriod As Date = Date.MaxValue

    '' Die Flags bei Events und Initialisierung
    Private _doComboBoxEvents As Boolean = True
    ''' <summary>
    ''' _doComboBoxEvents is set to False around every change the code makes to the combos, so the
    ''' SelectionChangeCommitted handlers ignore those changes. _isInitialized decides in
    ''' FormClosing between "save and dispose" and "dispose only". _formIsClosing stops tree
    ''' selection and combo handlers from loading forms while closing removes them.
    ''' </summary>
    Private _isInitialized As Boolean = False
    Private _formIsClosing As Boolean = False
    Private _showMandateComboBoxes As Boolean = False

#End Region

#Region "Initialisierungen"

    ''' <summary>
    ''' Only builds the user interface. The converter does not exist until Main_Load, so nothing
    ''' here may touch _converter. ShowControls works at this point because _currentScope is still
    ''' None, so it simply hides the mandate menu.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        '' Toolbar: Setzen der Bilder
        ToolStripButtonQuit.Image = Ixnovia.GUI.Resources.Images32.Close
        ToolStripDropDownButtonMandateAction.Image = Ixnovia.GUI.Resources.Images32.Menue
        NewMandateToolStripMenuItem.Image = Ixnovia.GUI.Resources.Images32.[New]
        DeleteMandateToolStripMenuItem.Image = Ixnovia.GUI.Resources.Images32.Delete
        ToolStripButtonSave.Image = Ixnovia.GUI.Resources.Images32.Save
        ToolStripButtonLicence.Image = Ixnovia.GUI.Resources.Images32.LicenseFile
        ToolStripButtonSplashScreen.Image = Ixnovia.GUI.Resources.Images32.Info
        ToolStripButtonHelp.Image = Ixnovia.GUI.Resources.Images32.Help
        ToolStripButtonSupport.Image = Ixnovia.GUI.Resources.Images32.RemoteMaintenance

        ' KeyPreview makes the form's KeyDown run before the focused child control, so Ctrl+S
        ' reaches Main_KeyDown even while an embedded form has focus.
        Me.WindowState = FormWindowState.Maximized
        Me.KeyPreview = True

        ''' Hilfsobjekte für die Comboboxen
        Me._scopeInnerComboBox = Me.ToolStripComboBoxScope.ComboBox
        Me._mandateInnerComboBox = Me.ToolStripComboBoxMandate.ComboBox

        '' TreeView
        Me._mainTreeView = New MainTreeView

        '' SplitContainer1.Panel1 mit  TreeView versehen
        Me.SplitContainer1.Panel1.Controls.Add(Me._mainTreeView)
        Me._mainTreeView.Dock = DockStyle.Fill

        '' Alle Controls mit "GotFocus" behandeln (.....)
        AddHandler Me.ToolStripComboBoxScope.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ToolStripComboBoxMandate.GotFocus, AddressOf FormsStandards.ControlGotFocus

        '' Alle Controls mit "LostFocus" behandeln (Datensicherung)
        AddHandler Me.ToolStripComboBoxScope.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ToolStripComboBoxMandate.LostFocus, AddressOf FormsStandards.ControlLostFocus

        '' Controls anzeugen, die nicht immer sichtbar sind.
        ShowControls()

    End Sub

    ''' <summary>
    ''' Ctrl+S toggles the window size; it does not save. From Maximized the window goes to Normal
    ''' at a fixed 1440 by 900. From Normal it goes back to Maximized. Only this exact key
    ''' combination is marked as handled, and all other keys pass on to the focused control.
    ''' </summary>
    Private Sub Main_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        e.Handled = False
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.S Then
            e.Handled = True
            If Me.WindowState = FormWindowState.Normal Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
                Me.Width = 1440
                Me.Height = 900
            End If
        End If
    End Sub


    ''' <summary>
    ''' The order matters. Progress handlers are wired before Init so that progress raised during
    ''' Init reaches this form. After Init come the new-database message, the splash with a 2-second
    ''' auto-close, the licence check, filling the scope combo and selecting the initial scope. Any
    ''' exception ends in the Catch block, which closes the form.
    ''' </summary>
    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '' Controls initialisieren (wenn überhaupt möglich)
        Me._converter = New Converter
        Me.Text = Me._converter.ProductName & " " & Me._converter.SerialNo

        Try
            '' Events zuordnen
            AddHandler Me._mainTreeView.AfterSelect, AddressOf Me._MainTreeView_AfterSelect
            AddHandler Me._scopeInnerComboBox.SelectionChangeCommitted, AddressOf Me._ScopeInnerComboBox_SelectionChangeCommitted
            AddHandler Me._converter.ProgressInit, AddressOf Me.ProgressInitEventHandler
            AddHandler Me._converter.ProgressCurrent, AddressOf Me.ProgressCurrentEventHandler
            AddHandler Me._converter.ProgressNext, AddressOf Me.ProgressNextEventHandler
            AddHandler Me._converter.ProgressEnd, AddressOf Me.ProgressEndEventHandler

            '' Konverter initialisieren
            Me._converter.Init()

            '' Farbe einstellen
            Me.ToolStripMain.Renderer = FormsStandards.CreateToolStripRenderer

            '' Nach einer Deinstallation des Programms kann eine Datenbankdatei nicht mehr vorhanden sein,
            '' wenn das Programm erneut installiert und gestartet wird.
            If Me._converter.DataBaseCreated Then
                ' DataBaseCreated is also read by ShowMandate, which then creates a first mandate
                ' when none exists.
                Converter.Messenger.Message(9).Show()
            End If

            '' Splash anzeigen
            Me.ShowSplash(2)

            '' Licence überprüfen und ggf. neu lesen
            Me.CheckLicence()

            '' Combo-Boxen fuellen bzw. laden und auf Anfangswert setzen
            Me._doComboBoxEvents = False
            ' Binding the data source can change the selection, so _doComboBoxEvents stays False
            ' until the combo has been reset to no selection with a prompt text.
            Me.LoadScopeCombobox()
            With Me._scopeInnerComboBox
                .SelectedItem = Nothing
                .SelectedIndex = -1
                .Text = "Bitte Bereich auswählen"
            End With
            Me._doComboBoxEvents = True

            '' Combo-Box Bereich aktivieren, Bereichswechsel und Kundenwechsel durchführen
            If Me._converter.DataSet.tabMandateList.Rows.Count > 0 Then
                Me._scopeInnerComboBox.SelectedValue = CInt(Scope.Mandant)
            Else
                Me._scopeInnerComboBox.SelectedValue = CInt(Scope.Einstellungen)
            End If
            ' Setting SelectedValue in code does not raise SelectionChangeCommitted, so the
            ' handler is called directly. It reads neither sender nor e, so Nothing arguments are
            ' enough.
            Me._ScopeInnerComboBox_SelectionChangeCommitted(Nothing, Nothing)
            Me.ShowControls()

            ' Reached only when the whole startup sequence succeeded.
            Me._isInitialized = True

        Catch ex As Exception

            Dim cancelit As Boolean = False

            ' Init failures and user aborts each get their own message, and anything else is shown
            ' with its stack trace. In every case the form is closed afterwards.
            If TypeOf (ex) Is ConverterInitFailedException Then
                cancelit = True
                Converter.Messenger.Message(16).Show(ex.Message)
            End If

            If TypeOf (ex) Is ConverterInitUserAbortedException Then
                cancelit = True
                Converter.Messenger.Message(17).Show()
            End If

            If Not cancelit Then
                Converter.Messenger.Message(16).Show(ex.Message & vbNewLine & ex.StackTrace)
            End If

            '' Erst nach dem Laden schliessen (ein Close im Load gibt unter Mono das schon entsorgte Formular zum Anzeigen)
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))

        End Try

    End Sub

    ''' <summary>
    ''' With _isInitialized set, this shows a status window for 2.5 seconds, detaches all handlers,
    ''' unloads the embedded forms, saves pending data and disposes the converter. Without it, only
    ''' Dispose runs, so an aborted start saves nothing. e.Cancel is never set, so an error here is
    ''' reported but the window still closes.
    ''' </summary>
    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Dim frm As frmStatusInfo = Nothing

        If Me._isInitialized Then

            Try

                frm = New frmStatusInfo("Beenden wird vorbereitet ....")
                frm.Show()
                My.Application.DoEvents()
                Threading.Thread.Sleep(2500)

                frm.Close()
                frm.Dispose()
                frm = Nothing

                ' Set before the handlers are removed and the forms unloaded, so any AfterSelect
                ' or combo event raised during the teardown does not load forms again.
                Me._formIsClosing = True

                '' Event-Handler entfernen
                RemoveHandler Me._mainTreeView.AfterSelect, AddressOf Me._MainTreeView_AfterSelect
                RemoveHandler Me._scopeInnerComboBox.SelectionChangeCommitted, AddressOf Me._ScopeInnerComboBox_SelectionChangeCommitted
                RemoveHandler Me._converter.ProgressInit, AddressOf Me.ProgressInitEventHandler
                RemoveHandler Me._converter.ProgressCurrent, AddressOf Me.ProgressCurrentEventHandler
                RemoveHandler Me._converter.ProgressNext, AddressOf Me.ProgressNextEventHandler
                RemoveHandler Me._converter.ProgressEnd, AddressOf Me.ProgressEndEventHandler

                '' Unterfenster schliessen
                Me.UnloadPanel()
                ' UnloadPanel only removes the forms from the right panel. RemoveForms is then
                ' called on the tree, which holds the forms in its node tags.
                Me._mainTreeView.RemoveForms(Nothing)

                '' Aufräumen
                If Me._converter IsNot Nothing Then
                    '' Alle eventuell noch nicht gespeicherten Daten speichern
                    Me._converter.Save(False, True)
                    Me._converter.Dispose()
                End If

            Catch ex As Exception

                If frm IsNot Nothing Then
                    frm.Close()
                    frm.Dispose()
                    frm = Nothing
                End If

                Converter.Messenger.Message(26).Show(ex.Message & vbNewLine & ex.StackTrace)

            End Try

            System.GC.Collect()

        ElseIf Me._converter IsNot Nothing Then
            '' Start abgebrochen: die Datenbank ohne Speichern freigeben (Sperrdatei)
            Me._converter.Dispose()
        End If

    End Sub

#End Region

#Region "ToolStripButtons for global functions"

    Private Sub ToolStripButtonQuit_Click(sender As Object, e As EventArgs) Handles ToolStripButtonQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The status window is shown and disposed before saving starts, so frm is already Nothing in
    ''' both Catch blocks below. Only the Einstellungen and Mandant scopes save anything. A None
    ''' scope does nothing after the pause.
    ''' </summary>
    Private Sub ToolStripButtonSave_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSave.Click

        Dim frm As frmStatusInfo = Nothing

        '' Crache-Preventing: Nach eine Nacht-Phase kann die Datensicherung ein paar Minuten dauern,
        '' damit die Datenbank entsperrt wird.
        frm = New frmStatusInfo("Daten werden gesichert ....")
        frm.Show()
        My.Application.DoEvents()
        Threading.Thread.Sleep(3000)
        frm.Close()
        frm.Dispose()
        frm = Nothing

        Select Case Me._currentScope

            Case Scope.Einstellungen

                If Me._converter IsNot Nothing Then
                    Try
                        Me._converter.Save(False, False)
                        Converter.Messenger.Message(137).Show()
                    Catch ex As Exception
                        If frm IsNot Nothing Then
                            frm.Close()
                            frm.Dispose()
                            frm = Nothing
                        End If
                        Converter.Messenger.Message(53).Show(ex.Message & vbNewLine & ex.StackTrace)
                    End Try
                End If

            Case Scope.Mandant

                ' Uses _converter.Session rather than _session. ShowMandate and AddMandate set
                ' both to the same object.
                If Me._converter.Session IsNot Nothing Then
                    Try
                        Me._converter.Session.Save(False)
                        Converter.Messenger.Message(137).Show()
                    Catch ex As Exception
                        If frm IsNot Nothing Then
                            frm.Close()
                            frm.Dispose()
                            frm = Nothing
                        End If
                        Converter.Messenger.Message(54).Show(ex.Message & vbNewLine & ex.StackTrace)
                    End Try
                End If

            Case Else
                '' nix zu tun

        End Select

    End Sub

    Private Sub ToolStripButtonLicence_Click(sender As Object, e As EventArgs) Handles ToolStripButtonLicence.Click
        Dim frm As New dlgLicenceInfo(Me._converter.Licencer)
        frm.ShowDialog()
        frm.Close()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Passes 0 seconds instead of the 2 used at startup. The splash is modal to this window in
    ''' both cases.
    ''' </summary>
    Private Sub ToolStripButtonSplashScreen_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSplashScreen.Click
        Me.ShowSplash(0)
    End Sub

    Private Sub ToolStripButtonHelp_Click(sender As Object, e As EventArgs) Handles ToolStripButtonHelp.Click
        Try
            ' Process.Start with an address opens the system's default handler. If that fails, the
            ' address is shown in the message so the user can open it manually.
            Process.Start("https://manuals.example/em3")

        Catch ex As Exception
            Converter.Messenger.Message(87).Show("https://manuals.example/em3", ex.Message)
        End Try
    End Sub

    Private Sub ToolStripButtonSupport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSupport.Click
        Try
            Process.Start("https://get.teamviewer.com/ixnovia")
        Catch ex As Exception
            Converter.Messenger.Message(87).Show("https://get.teamviewer.com/ixnovia", ex.Message)
        End Try
    End Sub

#End Region

#Region "Toolstrip buttons fo mandate functions"

    Private Sub NewMandateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewMandateToolStripMenuItem.Click
        ' Validate makes the focused child control run its validation first. If validation fails,
        ' no confirmation is asked and no mandate is created. AddMandate also refuses outside the
        ' Mandant scope, where this menu is hidden anyway.
        If Me.Validate Then
            If Converter.Messenger.Message(18).Show() = MsgBoxResult.Yes Then
                Me.AddMandate()
            End If
        End If
    End Sub

    Private Sub DeleteMandateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteMandateToolStripMenuItem.Click

        ' mogelnReimpossible is passed through three gates. It is cleared unless the scope is
        ' Mandant with a session open, then cleared again unless the Yes/No question is answered
        ' Yes, and finally it is set again only when the exact confirmation code has been typed.
        Dim mogelnReimpossible As Boolean = True

        Try

            If Me._currentScope <> Scope.Mandant Then
                mogelnReimpossible = False
            End If

            If Me._session Is Nothing Then
                mogelnReimpossible = False
            End If

            '' Sicherheitsabfragen
            If mogelnReimpossible Then

                mogelnReimpossible = False

                If Converter.Messenger.Message(19).Show(Me._mandateInnerComboBox.Text) = vbYes Then
                    mogelnReimpossible = True
                End If

            End If

            '' Sicherheitsabfrage super-duper
            If mogelnReimpossible Then

                mogelnReimpossible = False
                Dim pw As String = "ICH_WILL_DIESEN_MANDANTEN_LOESCHEN"
                Dim ok As Boolean = False

                ' InputBox returns an empty string when the user cancels. A blank entry leaves ok
                ' True, so the loop ends without deleting. A wrong non-empty entry shows the code
                ' again and repeats the prompt. Example: typing the code in lower case counts as
                ' wrong, because the comparison is case sensitive.
                Do While Not ok
                    ok = True
                    Dim savePw As String = InputBox("Bitte Bestätigungscode eingeben: " & pw.ToString, "Mandantenlöschung bestätigen")
                    If savePw.Trim.Length > 0 Then
                        If savePw = pw Then
                            mogelnReimpossible = True
                        Else
                            Converter.Messenger.Message(20).Show(pw.ToString)
                            ok = False
                        End If
                    End If
                Loop

            End If

            '' Involviert: ja/hell
            If mogelnReimpossible Then

                '' Controls entladen
                Me.UnloadPanel()
                ' Embedded forms are unloaded first, so no form of the deleted mandate remains on
                ' screen. _session then takes whatever session the converter holds after the
                ' deletion.
                Me._converter.DeleteMandate()

                '' Alle Session-Infos löschen
                Me._session = Me._converter.Session

                '' Combobox für die Mandanten-Auswahl auffrischen
                Me.LoadMandateCombobox()
                With Me._mandateInnerComboBox
                    .SelectedItem = Nothing
                    .SelectedIndex = -1
                    .Text = "Bitte Mandant auswählen"
                End With
                ' -1 is the "no mandate" value throughout this class. ShowMandate(-1) rebuilds the
                ' tree without opening a session.
                Me.ShowMandate(-1)

                System.GC.Collect()

                '' Ist er jetzt wirklich gelöscht ??
                Converter.Messenger.Message(21).Show()

            End If

        Catch ex As Exception
            Converter.Messenger.Message(28).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

#End Region

#Region "Unloading and loading controls"

    ''' <summary>
    ''' Forms are only hidden and removed, never disposed. ShowNodeMappedForm later reuses the same
    ''' instances from the node tags, so disposing them here would break the next selection.
    ''' Controls that are not forms stay in the panel.
    ''' </summary>
    Private Sub UnloadPanel()
        '' Controls entladen
        For Each ctl As Control In Me.SplitContainer1.Panel2.Controls
            If TypeOf (ctl) Is Form Then
                Dim frm As Form = DirectCast(ctl, Form)
                frm.Hide()
                Try
                    Me.SplitContainer1.Panel2.Controls.Remove(frm)
                Catch ex As NullReferenceException
                    ' Mono: the form is already removed when its pending validation (the tree of a ZUSA node does not
                    ' validate) is cleaned up on the wrong container and fails; the form must still be replaced.
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    '''     Laden der Selection-Box (Scope-Bereiche)
    ''' </summary>
    Private Sub LoadScopeCombobox()

        Dim combo As ComboBox = Me.ToolStripComboBoxScope.ComboBox

        ' Clearing DataSource first forces a fresh binding even if the converter returns the same
        ' view object. ScopeID becomes SelectedValue, which the scope handler converts to a Scope.
        combo.DataSource = Nothing
        combo.DataSource = Me._converter.ScopeSelectionListView
        combo.DisplayMember = "Entry"
        combo.ValueMember = "ScopeID"

    End Sub

    ''' <summary>
    '''     Menü-Begrenzung je nach angezeigtem Rubrik einstellen.
    ''' </summary>
    Private Sub ShowControls()

        '' Mandanten-Menü verstecken
        Me.ToolStripSeparator4.Visible = False
        Me.ToolStripComboBoxMandate.Visible = False
        Me.ToolStripLabelMandate.Visible = False
        Me.ToolStripDropDownButtonMandateAction.Visible = False

        If Me._currentScope = Scope.Mandant Then
            '' Mandanten-Menü anzeigen
            Me.ToolStripSeparator4.Visible = True
            Me.ToolStripComboBoxMandate.Visible = True
            Me.ToolStripLabelMandate.Visible = True
            Me.ToolStripDropDownButtonMandateAction.Visible = True

            '' Mandanten-Menü: Neuen Mandanten anlegen, ggf. löschen
            Me.NewMandateToolStripMenuItem.Enabled = True
            ' Deleting is enabled only with an open session whose MandateID is not -1. The -1
            ' value marks the state where the list is shown without a mandate loaded.
            Me.DeleteMandateToolStripMenuItem.Enabled = False
            If Me._session IsNot Nothing AndAlso Me._session.MandateID <> -1 Then
                Me.DeleteMandateToolStripMenuItem.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds the notice text for the bundled libraries and opens the splash modally with product
    ''' name, serial number, assembly version, database version and data path. autoCloseSeconds is
    ''' passed through unchanged.
    ''' </summary>
    Private Sub ShowSplash(autoCloseSeconds As Integer)

        Dim strDesc As New System.Text.StringBuilder

        strDesc.AppendLine("Dieses Produkt verwendet die Software Json.NET (https://www.newtonsoft.com/json),")
        strDesc.AppendLine("Copyright 2018 Newtonsoft,")
        strDesc.AppendLine("die unter der MIT Lizenz veröffentlich wurde:")
        strDesc.AppendLine("https://github.com/JamesNK/Newtonsoft.Json/blob/master/LICENSE.md")
        strDesc.AppendLine()

        strDesc.AppendLine("Dieses Produkt verwendet die Software MailKit (https://github.com/jstedfast/MailKit),")
        strDesc.AppendLine("Copyright 2013-2019 Xamarin Inc.,")
        strDesc.AppendLine("die unter der MIT Lizenz veröffentlich wurde:")
        strDesc.AppendLine("https://github.com/jstedfast/MailKit/blob/master/License.md")
        strDesc.AppendLine()

        strDesc.AppendLine("Dieses Produkt verwendet die Software SharpZipLib (https://github.com/icsharpcode/SharpZipLib),")
        strDesc.AppendLine("Copyright 2000-2018 SharpZipLib Contributors,")
        strDesc.AppendLine("die unter der MIT Lizenz veröffentlich wurde:")
        strDesc.AppendLine("https://github.com/icsharpcode/SharpZipLib/blob/master/LICENSE.txt")
        strDesc.AppendLine()

        strDesc.AppendLine("Dieses Produkt verwendet die Software FluentFTP (https://github.com/robinrodricks/FluentFTP),")
        strDesc.AppendLine("Copyright 2015 Robin Rodricks and FluentFTP Contributors,")
        strDesc.AppendLine("die unter der MIT Lizenz veröffentlich wurde:")
        strDesc.AppendLine("https://github.com/robinrodricks/FluentFTP/blob/master/LICENSE.TXT")
        strDesc.AppendLine()

        strDesc.AppendLine("Dieses Produkt verwendet die Software PDFsharp (http://www.pdfsharp.net/MainPage.ashx),")
        strDesc.AppendLine("Copyright 2005-2014 empira Software GmbH, Troisdorf,")
        strDesc.AppendLine("die unter der MIT Lizenz veröffentlich wurde:")
        strDesc.AppendLine("http://www.pdfsharp.net/PDFsharp_License.ashx")
        strDesc.AppendLine()

        strDesc.AppendLine("Dieses Produkt verwendet die Software MigraDoc (http://www.pdfsharp.net/MainPage.ashx),")
        strDesc.AppendLine("Copyright 2005-2014 empira Software GmbH, Troisdorf,")
        strDesc.AppendLine("die unter der MIT Lizenz veröffentlich wurde:")
        strDesc.AppendLine("http://www.pdfsharp.net/MigraDoc_License.ashx")

        ' A fixed module name shown on the splash, independent of the converter data.
        Dim moduleName As String = "Eingangsrechnungen verarbeiten"

        Dim frm As New SplashForm(Me._converter.ProductName, Me._converter.SerialNo, My.Application.Info.Version.ToString, Me._converter.DataBaseVersion, strDesc.ToString, autoCloseSeconds, moduleName, Me._converter.DataPath)

        frm.ShowDialog(Me)
        frm.Dispose()

    End Sub

#End Region

#Region "Our Events"

    Private Sub _ScopeComboBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ToolStripComboBoxScope.KeyPress
        '' Ctrlwert: 64 / Stellung in der keypress-Auflistung: ASC-Wert des Zeichens, damit es funktioniert !!!! "@"
        If e.KeyChar = Chr(64) Then
            Me.ShowImperatorLogon()
            e.KeyChar = Chr(0)
            e.Handled = True
        End If
    End Sub

#End Region

#Region "Our Functions"

    ''' <summary>
    '''     Inhalte/Fenster anzeigen, wenn ein Treeview-Node ausgewählt wird.
    ''' </summary>
    ''' <param name="node">Ein TreeView-Node mit MainTreeViewNodetag-Daten.</param>
    Private Sub ShowNodeMappedForm(node As TreeNode)
        ' The node tag must be a NodeTagInfo, otherwise DirectCast throws and the Catch below
        ' shows the error. A Nothing node does nothing at all. A node without a form empties the
        ' right panel. A node with a form loads it unless it is already displayed.
        Try

            Dim controlsUnloaded As Boolean = False

            If node IsNot Nothing Then

                Dim x As NodeTagInfo = DirectCast(node.Tag, NodeTagInfo)

                If x.Form IsNot Nothing Then

                    Dim changeControls As Boolean = True

                    ' Panel2 only ever receives forms through LoadPanel, which is why its first
                    ' control can be cast to Form. Reloading the form already shown is skipped so
                    ' that it keeps its state and focus.
                    If Me.SplitContainer1.Panel2.Controls.Count > 0 AndAlso DirectCast(Me.SplitContainer1.Panel2.Controls(0), Form).Equals(x.Form) Then

                        changeControls = False

                    End If

                    If changeControls Then
                        Me.LoadPanel(x.Form)
                        x.Form.Focus()
                    End If

                    controlsUnloaded = True

                    '' Treview: Die "Validating"-Events sind beim Link nach unten nicht nötig.
                    If x.NodeType = NodeTagInfo.NodeTypes.SessionZusa Then
                        Me._mainTreeView.CausesValidation = False
                    Else
                        Me._mainTreeView.CausesValidation = True
                    End If

                End If

                If Not controlsUnloaded Then
                    Me.UnloadPanel()
                End If

            End If

        Catch ex As Exception
            Converter.Messenger.Message(136).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    '''     Ein Formular anzeigen (also einladen).
    ''' </summary>
    ''' <param name="frm">Zeiger auf das zu ladende Form.</param>
    Private Sub LoadPanel(frm As Form)

        '' Zuerst evtl. bereits geladene Controls entfernen.
        Me.UnloadPanel()

        ' The type check is exact, so a class derived from FrmMandateZUSA would not receive the
        ' pending period. The period is reset right after handing it over, so only one load
        ' receives it.
        If frm.GetType Is GetType(FrmMandateZUSA) Then
            DirectCast(frm, FrmMandateZUSA).ExternalTimePeriod = Me._zusaTimePeriod
            Me._zusaTimePeriod = Date.MaxValue
        End If

        ' Shown before it is added: on Mono a form shown again after being hidden and re-added raises no VisibleChanged,
        ' so the list forms, which unbind their grids when hidden, would stay empty.
        frm.Show()
        Me.SplitContainer1.Panel2.Controls.Add(frm)

    End Sub

    ''' <summary>
    ''' mandateID -1 shows the mandate tree without opening a session. Any other value opens that
    ''' mandate's session. Combo events are suppressed throughout, and ShowControls and the flag
    ''' reset at the end run on every path, because errors are caught inside.
    ''' </summary>
    Friend Sub ShowMandate(ByVal mandateID As Integer)

        Dim tryIt As Boolean = True

        '' Flags setzen
        Me._doComboBoxEvents = False

        '' Vorhandenen Mandanten aus Speicher löschen
        If Me._session IsNot Nothing Then
            ' Detaches the handlers of the current session before anything else. A new session may
            ' replace it below, and handlers left on the old object would keep firing into this
            ' form.
            Me.RemoveSessionHandler()
        End If

        '' ggf. aus Settings einen neuen Mandanten kreieren (wenn es keine gibt, aber eine Datenbank haben will)
        If Not Me._converter.HasMandates And Me._converter.DataBaseCreated Then
            tryIt = False
            Converter.Messenger.Message(11).Show()
            Me.AddMandate()
            Me._mainTreeView.SelectedNode = Me._mainTreeView.Nodes("Überschrift").Nodes("Einstellungen")

        End If

        '' Liste der Mandanten auflisten
        If tryIt AndAlso mandateID = -1 Then
            tryIt = False
            Me.UnloadPanel()
            Me._mainTreeView.BuildMandateTree(Me._session)
            Me.SetComboBoxSelectedValue(Nothing)
        End If

        '' Session initialisieren
        If tryIt Then
            ' Kept as Object so that Nothing can mean "no previous mandate".
            ' SetComboBoxSelectedValue(Nothing) then clears the combo instead of reselecting.
            Dim oldMandateID As Object = Nothing
            If Me._session IsNot Nothing Then
                oldMandateID = Me._session.MandateID
            End If

            Try
                '' Vorhandene Control-Arten entfernen
                Me.UnloadPanel()
                Me._converter.CreateNewSession(mandateID)

                ' Nothing changes when CreateNewSession left no session or the converter returned
                ' the same object this form already holds. Old-data cleanup, combo, tree and
                ' handlers are only touched for a new session.
                Dim doCleanUp As Boolean = True
                If Me._converter.Session Is Nothing Then
                    doCleanUp = False
                Else
                    If Me._session IsNot Nothing AndAlso Me._session.Equals(Me._converter.Session) Then doCleanUp = False
                End If

                If doCleanUp Then Me.CleanUpOldData(Me._converter.Session)

                If doCleanUp Then

                    Me._session = Me._converter.Session

                    '' Die angezeigten Optionen einstellen
                    Me.ShowControls()

                    '' Bezeichnung der Combo-Box einstellen
                    Me.SetComboBoxSelectedValue(mandateID)

                    '' Knoten renewen (Monat wird gewechselt)
                    Me._mainTreeView.BuildMandateTree(Me._session)

                    '' Handler zuordnen
                    If Me._session IsNot Nothing Then
                        ' Removing before adding ensures each handler is registered exactly once.
                        ' AddHandler on an already attached delegate would register it twice and
                        ' run every event twice.
                        Me.RemoveSessionHandler()
                        Me.AddSessionHandler()
                    End If

                    '' ZUSA-Form anzeigen
                    Me._mainTreeView.SelectedNode = Me._mainTreeView.Nodes("Überschrift").Nodes("ZUSA")

                End If

            Catch ex As Exception

                Dim cancelit As Boolean = False

                ' A locked mandate resets the combo to the mandate that was open before. Example:
                ' with mandate 3 open, choosing a locked mandate 5 shows the message for 5 and the
                ' combo shows 3 again.
                If TypeOf (ex) Is MandateLockedException Then
                    cancelit = True
                    With Me._converter.DataSet.tabMandateList.FindByMandateID(mandateID)
                        Converter.Messenger.Message(12).Show(.MandateNo.ToString, .MandateName)
                        Me.SetComboBoxSelectedValue(oldMandateID)
                    End With
                End If

                If TypeOf (ex) Is SessionInitFailedException Then
                    cancelit = True
                    Converter.Messenger.Message(13).Show(ex.Message)
                End If

                If Not cancelit Then
                    Converter.Messenger.Message(14).Show(ex.Message & vbNewLine & ex.StackTrace)
                End If

            End Try

        End If

        '' Flag zurück setzen
        Me.ShowControls()
        Me._doComboBoxEvents = True

    End Sub

    ''' <summary>
    ''' Works only in the Mandant scope. The number returned by the converter's AddMandate is passed
    ''' to CreateNewSession, and the combo is then selected by the session's MandateID. Finally the
    ''' general settings node of the new mandate is selected. Errors are reported and the flag is
    ''' reset in every case.
    ''' </summary>
    Friend Sub AddMandate()

        Dim tryIt As Boolean = True

        '' Kann nur in einer Mandanten-Rubrik ausgeführt werden
        If Me._currentScope <> Scope.Mandant Then tryIt = False

        '' Mandanten anlegen
        If tryIt Then
            Me._doComboBoxEvents = False

            Try
                '' Neuen Mandant anlegen
                Dim mandateNo As Integer = Me._converter.AddMandate()
                '' Vorhandene Control-Arten entfernen
                Me.UnloadPanel()

                Me._converter.CreateNewSession(mandateNo)
                Me._session = Me._converter.Session

                '' Combobox für die Mandanten-Auswahl auffrischen
                Me.LoadMandateCombobox()

                Me._mandateInnerComboBox.SelectedValue = Me._session.MandateID

                '' Knoten renewen (hier: Settings anzeigen)
                Me._mainTreeView.BuildMandateTree(Me._session)

                '' angezeigte Optionen einstellen
                Me.ShowControls()

                '' Handler zuordnen
                If Me._session IsNot Nothing Then
                    Me.RemoveSessionHandler()
                    Me.AddSessionHandler()
                End If

                '' Ansicht: Settings anzeigen
                Me._mainTreeView.SelectedNode = Me._mainTreeView.Nodes(0).Nodes("Einstellungen").Nodes("Allgemeine Einstellungen")

            Catch ex As Exception
                Converter.Messenger.Message(15).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try

            Me._doComboBoxEvents = True
        End If

    End Sub

    ''' <summary>
    ''' AddSessionHandler and RemoveSessionHandler must stay in pairs, and both require _session to
    ''' be non-Nothing. The progress handlers are the same ones wired to the converter in Main_Load,
    ''' so progress from either source drives the single _progress window.
    ''' </summary>
    Private Sub AddSessionHandler()
        AddHandler Me._session.MandateSettingsChanged, AddressOf Me._Session_MandateSettingsChanged
        AddHandler Me._session.ProgressInit, AddressOf Me.ProgressInitEventHandler
        AddHandler Me._session.ProgressCurrent, AddressOf Me.ProgressCurrentEventHandler
        AddHandler Me._session.ProgressNext, AddressOf Me.ProgressNextEventHandler
        AddHandler Me._session.ProgressEnd, AddressOf Me.ProgressEndEventHandler
        AddHandler Me._session.ShowZusa, AddressOf Me.ShowZusaEventHandler
        AddHandler Me._session.ShowForm, AddressOf Me.ShowFormEventHandler
        AddHandler Me._session.ShowFormForLogicObject, AddressOf Me.ShowFormForLogicObjectEventHandler
    End Sub

    Private Sub RemoveSessionHandler()
        RemoveHandler Me._session.MandateSettingsChanged, AddressOf Me._Session_MandateSettingsChanged
        RemoveHandler Me._session.ProgressInit, AddressOf Me.ProgressInitEventHandler
        RemoveHandler Me._session.ProgressCurrent, AddressOf Me.ProgressCurrentEventHandler
        RemoveHandler Me._session.ProgressNext, AddressOf Me.ProgressNextEventHandler
        RemoveHandler Me._session.ProgressEnd, AddressOf Me.ProgressEndEventHandler
        RemoveHandler Me._session.ShowZusa, AddressOf Me.ShowZusaEventHandler
        RemoveHandler Me._session.ShowForm, AddressOf Me.ShowFormEventHandler
        RemoveHandler Me._session.ShowFormForLogicObject, AddressOf Me.ShowFormForLogicObjectEventHandler
    End Sub

    ''' <summary>
    ''' The same dialog instance is shown again after a wrong password and disposed only after the
    ''' loop. Any result other than OK ends the loop. A correct password opens the internal
    ''' functions modally and also ends the loop.
    ''' </summary>
    Private Sub ShowImperatorLogon()

        Dim ld As New dlgGetPassword
        ld.Prompt = "Passwort Imperatormodus:"
        Dim again As Boolean = True

        Do While again
            again = False
            ld.ShowDialog()

            If ld.DialogResult = DialogResult.OK Then

                If ld.Password <> "<IMPERATOR_PASSWORD>" Then
                    MsgBox("Passwort ungültig!", vbExclamation, "Hinweis")
                    again = True
                Else

                    '' Fenster anzeigen
                    Dim frm As New frmInternalFunctions(Me._converter)

                    frm.ShowDialog()
                    frm.Close()
                    frm.Dispose()

                End If

            End If

        Loop

        ld.Close()
        ld.Dispose()


    End Sub

    ''' <summary>
    ''' Scopes other than the three listed keep the previous tooltip.
    ''' </summary>
    Private Sub ShowSaveButtonToolTip()
        Select Case Me._currentScope
            Case Scope.Einstellungen
                Me.ToolStripButtonSave.ToolTipText = "Allgemeine Einstellungen speichern"
            Case Scope.Mandant
                Me.ToolStripButtonSave.ToolTipText = "Daten des Mandanten speichern"
            Case Scope.None
                Me.ToolStripButtonSave.ToolTipText = ""
            Case Else
                '' nix zu tun
        End Select
    End Sub

#Region "Die bösen ComboBoxes"

    ''' <summary>
    '''     Laden der Selection-Box (Mandanten-Stammdaten)
    ''' </summary>
    Private Sub LoadMandateCombobox()

        Dim combo As ComboBox = Me.ToolStripComboBoxMandate.ComboBox

        combo.DataSource = Nothing
        ' SetComboBoxSelectedValue casts this data source to DataView, so the converter's view
        ' must stay a DataView. MandateID becomes SelectedValue, which the mandate handler
        ' converts to Integer.
        combo.DataSource = Me._converter.MandateSelectionListView
        combo.DisplayMember = "Entry"
        combo.ValueMember = "MandateID"

    End Sub

    ''' <summary>
    '''     Einstellen der Mandanten-Bezeichnung in der Selection-Box.
    ''' </summary>
    ''' <param name="value">Die einzustellende Mandanten-ID</param>
    ''' <returns>Ist die Mandantennummer in der Liste vorhanden und wurde sie identifiziert?</returns>
    Private Function SetComboBoxSelectedValue(value As Object) As Boolean

        Dim found As Boolean = False

        If value IsNot Nothing AndAlso Me._mandateInnerComboBox IsNot Nothing Then

            Dim view As DataView = DirectCast(Me._mandateInnerComboBox.DataSource, DataView)

            For Each row As DataRowView In view
                If Convert.ToInt32(row.Row.Item("MandateID").ToString) = Convert.ToInt32(value) Then
                    Me._mandateInnerComboBox.SelectedItem = row
                    found = True
                    Exit For
                End If
            Next

        End If

        If Not found Then
            With Me._mandateInnerComboBox
                .SelectedItem = Nothing
                .SelectedValue = -1
                .Text = "Bitte Mandanten auswählen"
            End With
        End If

        Return found

    End Function


#End Region

#End Region

#Region "Events from the treeview"

    Private Sub _MainTreeView_AfterSelect(sender As Object, e As TreeViewEventArgs)
        ' Registered in Main_Load and removed at closing. The _formIsClosing check also covers
        ' selections raised while the forms are being torn down.
        If Not Me._formIsClosing Then Me.ShowNodeMappedForm(e.Node)
    End Sub

#End Region

#Region "Event from a mandate settings form when The values of any settings changes"

    ''' <summary>
    ''' A mandate's settings may have changed the number or name shown in the list, so the list is
    ''' rebuilt with combo events suppressed. The open mandate is then reselected by ID, or by the
    ''' previous index when no session exists. Finally the tree root text is updated from e.No and
    ''' e.Name.
    ''' </summary>
    Private Sub _Session_MandateSettingsChanged(sender As Object, e As SettingsChangedEventArgs)

        Dim selectedIndex As Integer = Me._mandateInnerComboBox.SelectedIndex

        Me._doComboBoxEvents = False
        Me.LoadMandateCombobox()
        If Me._session IsNot Nothing Then
            Me._mandateInnerComboBox.SelectedValue = Me._session.MandateID
        Else
            Me._mandateInnerComboBox.SelectedIndex = selectedIndex
        End If
        Me._doComboBoxEvents = True

        Me._mainTreeView.SetRootInfo(e.No, e.Name)

    End Sub

#End Region

#Region "Shared progress events"

    ''' <summary>
    ''' Replaces any existing window. Its cancel handler is detached first so that closing it cannot
    ''' mark the new run as cancelled. _session may be Nothing for progress raised by the converter.
    ''' The session's cancel flag is reset so that a cancel from an earlier run does not stop this
    ''' one.
    ''' </summary>
    Friend Sub ProgressInitEventHandler(sender As Object, e As ProgressInitEventArgs)

        If Me._progress IsNot Nothing Then
            RemoveHandler Me._progress.ProcessCanceled, AddressOf Me._Progress_ProcessCancelled
            Me._progress.Close()
            Me._progress.Dispose()
            Me._progress = Nothing
        End If

        Me._progress = New Progress(Me._session, e.Message, e.Min, e.Max, e.ShowCancelButton)
        AddHandler Me._progress.ProcessCanceled, AddressOf Me._Progress_ProcessCancelled

        If Me._session IsNot Nothing Then
            Me._session.ProcessCancelled = False
        End If

        Me._progress.Show()

    End Sub

    ''' <summary>
    ''' Cancelling only sets the session's ProcessCancelled flag and shows the 2.5-second notice.
    ''' The running process is not stopped here. Without a session, for example for converter
    ''' progress, only the notice appears.
    ''' </summary>
    Private Sub _Progress_ProcessCancelled()

        Dim frm As frmStatusInfo = Nothing

        Try

            If Me._session IsNot Nothing Then
                Me._session.ProcessCancelled = True
            End If

            frm = New frmStatusInfo("Die aktuelle Rechnung wird noch verbucht." & vbNewLine & "Anschließend wird der Vorgang beendet.")
            frm.Show()
            My.Application.DoEvents()
            Threading.Thread.Sleep(2500)

            frm.Close()
            frm.Dispose()
            frm = Nothing


        Catch ex As Exception
            If frm IsNot Nothing Then
                frm.Close()
                frm.Dispose()
                frm = Nothing
            End If
            Converter.Messenger.Message(280).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

    Friend Sub ProgressCurrentEventHandler(sender As Object, e As ProgressCurrentEventArgs)

        If Me._progress IsNot Nothing Then
            Me._progress.Message = e.Message
        End If

    End Sub

    Friend Sub ProgressNextEventHandler(sender As Object, e As ProgressNextEventArgs)

        If Me._progress IsNot Nothing Then
            Me._progress.Message = e.Message
            ' Each Next event advances the bar by exactly one, while Current only replaces the
            ' text. Example: Init with Min 0 and Max 10 followed by ten Next events brings the
            ' value to 10.
            Me._progress.ProgressValue += 1
        End If

    End Sub

    Friend Sub ProgressEndEventHandler()

        ' Does nothing when no window exists, so End may arrive without a preceding Init.
        If Me._progress IsNot Nothing Then
            Me._progress.Close()
            Me._progress.Dispose()
            Me._progress = Nothing
        End If

    End Sub

#End Region

#Region "Zusa Event"
    ''' <summary>
    '''     Eventhandler für die ZUSA-Anzeige aus Session
    ''' </summary>
    ''' <param name="timePeriod"></param>
    Friend Sub ShowZusaEventHandler(timePeriod As Date)
        ' Stores the period and then asks the tree to show the named form. If the form that gets
        ' loaded is a FrmMandateZUSA, LoadPanel consumes the period. If that form is already
        ' displayed, ShowNodeMappedForm skips LoadPanel and the period stays pending until the
        ' next load.
        If Me._mainTreeView IsNot Nothing Then
            Me._zusaTimePeriod = timePeriod
            Me._mainTreeView.ShowForm("Rechnungsliste")
        End If
    End Sub
#End Region

#Region "Show a form"

    ''' <summary>
    '''     Eventhandler zum Anzeigen einer Form
    ''' </summary>
    ''' <param name="formName">Ein TreeNodeText.FormName</param>
    Friend Sub ShowFormEventHandler(formName As String)
        If Me._mainTreeView IsNot Nothing Then
            ' Blank names are ignored. When the tree reports that it cannot show the form, the
            ' first Info node found by Treeview_SelectNode is selected instead.
            If Not String.IsNullOrWhiteSpace(formName) Then
                If Not Me._mainTreeView.ShowForm(formName) Then
                    '' Nicht anzeigbar, also Info anzeigen.
                    Me.Treeview_SelectNode(Nothing, NodeTagInfo.NodeTypes.Info)
                End If
            End If
        End If
    End Sub

#Region "Show a form for logic object"

    ''' <summary>
    '''     Eventhandler zum Anzeigen einer Form, die zu einem Logic-Object gehört
    ''' </summary>
    ''' <param name="logicObject">Das logicObject, welchem eine Form zugewiesen werden soll.</param>
    Friend Sub ShowFormForLogicObjectEventHandler(logicObject As Object)
        If Me._mainTreeView IsNot Nothing Then
            If logicObject IsNot Nothing Then
                Me._mainTreeView.ShowFormForLogicObject(logicObject)
            Else
                '' Kein Objekt vorhanden, also Info anzeigen.
                Me.Treeview_SelectNode(Nothing, NodeTagInfo.NodeTypes.Info)
            End If
        End If
    End Sub
#End Region

#End Region

#Region "Change Scope and mandate"

    ''' <summary>
    ''' Runs both for user choices and when called directly from Main_Load and DeleteMandate paths.
    ''' A missing selection shows a message and restores the prompt even when the other guards are
    ''' false. Choosing the scope already active is ignored unless it is None.
    ''' </summary>
    Private Sub _ScopeInnerComboBox_SelectionChangeCommitted(sender As Object, e As EventArgs)

        Dim renewMandateSelection As Boolean = True
        Dim newScope As Scope = Scope.Einstellungen

        Try
            If Me._formIsClosing Then renewMandateSelection = False
            If Not Me._doComboBoxEvents Then renewMandateSelection = False

            '' Sicherheitsmechanismus
            If Me._scopeInnerComboBox.SelectedItem Is Nothing Then
                renewMandateSelection = False
                Converter.Messenger.Message(31).Show()
                Me._scopeInnerComboBox.Text = "Bitte Bereich auswählen"
            End If

            If renewMandateSelection Then
                newScope = CInt(Me._scopeInnerComboBox.SelectedValue)
                If newScope = Me._currentScope AndAlso Me._currentScope <> Scope.None Then renewMandateSelection = False
            End If

            If renewMandateSelection Then

                '' Nur auf verschiedene Scope reagieren.
                Select Case newScope

                    Case Scope.None

                        '' Notizbuch entladen
                        Me.UnloadPanel()

                    Case Scope.Einstellungen

                        '' Sessions sichern und dereferenzieren (Speicher freigeben)
                        If Me._session IsNot Nothing Then
                            '' Handler entfernen
                            Me.RemoveSessionHandler()
                        End If

                        '' Event für unnötiges Neuzeichnen verlassen
                        RemoveHandler Me._mandateInnerComboBox.SelectionChangeCommitted, AddressOf Me._MandateInnerComboBox_SelectionChangeCommitted

                        '' Notizbuch entladen
                        Me.UnloadPanel()

                        '' Daten laden
                        Me._converter.LoadSettings()

                        '' Session freigeben
                        Me._session = Nothing

                        '' Neue Daten anzeigen
                        Me._mainTreeView.BuildSettingsTree(Me._converter)

                        '' Fenster für Rechnungsformate anzeigen.
                        Me._mainTreeView.SelectedNode = Me._mainTreeView.Nodes("Überschrift").Nodes("Rechnungsformate")

                        '' angezeigte Optionen einstellen
                        Me._currentScope = newScope
                        Me.ShowControls()

                    Case Scope.Mandant

                        '' Mandantenauswahl neu aufbauen, Wahl löschen
                        Me._currentScope = newScope
                        Me._doComboBoxEvents = False
                        Me.LoadMandateCombobox()
                        With Me._mandateInnerComboBox
                            .SelectedItem = Nothing
                            .SelectedIndex = -1
                            .Text = "Bitte Mandant auswählen"
                        End With
                        Me._doComboBoxEvents = True

                        ' When FirstMandateAutoLoad is off, no mandate is opened and the tree is
                        ' not rebuilt here, so the user picks from the empty combo. With exactly
                        ' one entry, that entry is selected and the handler is called directly.
                        ' With 0 or 2 or more entries, ShowMandate(-1) shows the list.
                        If Me._converter.FirstMandateAutoLoad Then

                            '' Liste der Mandanten auflisten
                            '' Wenn nur ein Mandant vorhanden ist, automatisch laden.
                            If Me._mandateInnerComboBox.Items.Count = 1 Then
                                '' Da nur ein Element vorhanden ist, kann das Event nicht von der Combobox ausgelöst werden.
                                Me._mandateInnerComboBox.SelectedItem = Me._mandateInnerComboBox.Items(0)
                                Me._MandateInnerComboBox_SelectionChangeCommitted(Nothing, Nothing)
                            Else
                                Me.ShowMandate(-1)
                            End If

                        End If

                        AddHandler Me._mandateInnerComboBox.SelectionChangeCommitted, AddressOf Me._MandateInnerComboBox_SelectionChangeCommitted

                End Select

                ' Runs only when the scope really changed, after _currentScope has been updated in
                ' the Einstellungen and Mandant branches.
                Me.ShowSaveButtonToolTip()

            End If

        Catch ex As Exception
            Converter.Messenger.Message(32).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' With nothing selected, the combo shows the prompt and the open mandate is reselected when
    ''' its ID is 0 or greater. Without a session, the panel is emptied instead. Choosing the
    ''' mandate that is already open does nothing. Any other choice goes to ShowMandate.
    ''' </summary>
    Private Sub _MandateInnerComboBox_SelectionChangeCommitted(sender As Object, e As EventArgs)

        Dim tryIt As Boolean = True
        Dim mandateID As Integer = -1

        Try
            If Me._formIsClosing Then tryIt = False
            If Not Me._doComboBoxEvents Then tryIt = False

            If Me._mandateInnerComboBox.SelectedItem Is Nothing Then
                tryIt = False
                Me._mandateInnerComboBox.Text = "Bitte Mandant auswählen"
                If Me._session IsNot Nothing Then
                    If Me._session.MandateID >= 0 Then
                        Me._mandateInnerComboBox.SelectedValue = Me._session.MandateID
                    End If
                Else

                    '' Notizbuch entladen
                    Me.UnloadPanel()
                End If
            End If

            If tryIt Then
                mandateID = CInt(Me._mandateInnerComboBox.SelectedValue)
                If Me._session IsNot Nothing AndAlso Me._session.MandateID >= 0 AndAlso Me._session.MandateID = mandateID Then tryIt = False
            End If

            If tryIt Then
                Me.ShowMandate(mandateID)
            End If

        Catch ex As Exception
            Converter.Messenger.Message(29).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

#End Region

#Region "Licencing"

    ''' <summary>
    ''' Unless IsToIgnore is set, the licence is checked online behind a status window. A valid
    ''' result shows the customer, and an invalid result without an exception shows nothing. Unknown
    ''' customer, expired date and authentication errors show a message and set IsToIgnore, so
    ''' startup continues. The two abort cases throw ConverterInitUserAbortedException, and any
    ''' other error throws ConverterInitFailedException. Main_Load's Catch then closes the form.
    ''' </summary>
    Private Sub CheckLicence()

        Dim frm As frmStatusInfo = Nothing

        Try

            Me._converter.Licencer.ReadParams()

            If Not Me._converter.Licencer.IsToIgnore Then

                frm = New frmStatusInfo("Prüfe Lizenzierung über ixnovia-Zentralrechner ...")
                frm.Width = 555
                frm.Show()
                frm.Refresh()
                My.Application.DoEvents()

                Dim result As GetLicenceResult = Me._converter.Licencer.GetLicence("")

                frm.Close()
                frm.Dispose()

                If result.LicenceIsValid Then
                    Converter.Messenger.Message(93).Show(Me._converter.Licencer.CustomerNo.ToString, Me._converter.Licencer.CustomerName)
                End If

            End If

        Catch ex As Exception

            If frm IsNot Nothing Then
                frm.Close()
                frm.Dispose()
            End If

            Dim aborded As Boolean = False

            '' Lizenz war nicht angebbar. Neue Lizenz lesen?
            '' kein Fehler nach unten weitergeben
            If TypeOf (ex) Is GetLicenceFailedException Then

                aborded = True

                '' Neue Datei lesen
                If Converter.Messenger.Message(104).Show(ex.Message) = vbYes Then
                    Me.ReadNewLicence()
                Else
                    Throw New ConverterInitUserAbortedException("")
                End If

            End If

            '' Benutzer hat das Lesen in der vorhergehenden Property seinerseits schon abgebrochen.
            '' Fehler an globalen converter-Abbruch weitergeben
            If TypeOf (ex) Is ConverterInitLicenceReadAbortException Then
                Throw New ConverterInitUserAbortedException("")
            End If

            '' Der Kunde ist unbekannt.
            If TypeOf (ex) Is UnknownCustomerException Then
                aborded = True
                Converter.Messenger.Message(105).Show(Me._converter.Licencer.CustomerNo.ToString)
                Me._converter.Licencer.IsToIgnore = True
            End If

            '' Die Legitimation zur Nutzung des Programms ist abgelaufen.
            If TypeOf (ex) Is LicenceDateExceededException Then
                aborded = True
                Dim x As LicenceDateExceededException = DirectCast(ex, LicenceDateExceededException)
                Converter.Messenger.Message(106).Show(Format(x.ExpirationDate, "dd.MM.yyyy"))
                Me._converter.Licencer.IsToIgnore = True
            End If

            '' Die Legitimation zur Nutzung des Programms konnte nicht ermittelt werden.
            If TypeOf (ex) Is WebAuthentificationException Then
                aborded = True
                Converter.Messenger.Message(107).Show(ex.Message)
                Me._converter.Licencer.IsToIgnore = True
            End If

            If Not aborded Then
                ' Wraps every unrecognised error in the text of message 108 together with the
                ' original message and stack trace, so Main_Load can show it as an init failure.
                Throw New ConverterInitFailedException(Converter.Messenger.Message(108).Text(ex.Message & vbNewLine & ex.StackTrace))
            End If

        End Try

        ' Reached only when no exception leaves this method. From here on, FormClosing takes the
        ' save-and-dispose path, even if a later step of Main_Load fails.
        Me._isInitialized = True

    End Sub

    ''' <summary>
    ''' A cancelled file dialog does nothing. Otherwise the same chosen file is retried until it
    ''' yields a valid licence or the user answers anything but Yes to the retry question, so each
    ''' retry reuses the file name unchanged.
    ''' </summary>
    Private Sub ReadNewLicence()

        Dim ld As New OpenFileDialog
        ld.Multiselect = False
        ld.CheckFileExists = True
        ld.Filter = "Lizenzdatei | *.LIC"

        If ld.ShowDialog() = DialogResult.OK Then

            Dim quitIt As Boolean = False

            Do While Not quitIt

                Dim result As GetLicenceResult = Me._converter.Licencer.GetNewLicence(ld.FileName)
                If result.LicenceIsValid Then
                    quitIt = True
                    Converter.Messenger.Message(93).Show(Me._converter.Licencer.CustomerNo.ToString, Me._converter.Licencer.CustomerName)
                Else
                    '' Abbrechen?
                    If Converter.Messenger.Message(138).Show(result.MessageToShow) <> vbYes Then
                        quitIt = True
                    End If
                End If

            Loop

        End If

        ld.Dispose()

    End Sub

#End Region

#Region "Privat Data where it should be deleted"

    ''' <summary>
    ''' DataRetentionMonths of 0 disables the cleanup. Otherwise the cut date is the day before the
    ''' first of the current month, moved back by that many months. Example: with 3 months in June,
    ''' the first of June minus three months is the first of March, and the cut date is the last day
    ''' of February.
    ''' </summary>
    Private Sub CleanUpOldData(session As Session)

        '' Datenaufräumen (alte Daten löschen)
        Dim past As Integer = Me._converter.GeneralSettings.GeneralSettingsRow.DataRetentionMonths

        '' Datenaufräumen erst nach der eingestellten Zeit ausführen
        If past <> 0 Then

            Dim dat As Date = New Date(Date.Now.Year, Date.Now.Month, 1)
            Dim cutDate As Date = dat.AddMonths(-past).AddDays(-1)

            Dim zusa As New MandateZusa(session)
            zusa.CleanUpOldInvoices(cutDate)

        End If

    End Sub

#End Region

#Region "Treeview Node Select"

    ''' <summary>
    ''' Depth-first search starting from the roots when startNode is Nothing, otherwise from
    ''' startNode's children. It selects the first node whose NodeTagInfo.NodeType matches and
    ''' returns True. A non-matching node's children are searched before its siblings. Nodes with a
    ''' Nothing tag are skipped together with their whole subtree. Returns False and leaves the
    ''' selection unchanged when nothing matches.
    ''' </summary>
    Private Function Treeview_SelectNode(ByVal startNode As TreeNode, ByVal nodeType As NodeTagInfo.NodeTypes) As Boolean

        Dim found As Boolean = False
        Dim colNodes As TreeNodeCollection = Nothing

        If startNode Is Nothing Then
            colNodes = Me._mainTreeView.Nodes
        Else
            colNodes = startNode.Nodes
        End If

        For Each node As TreeNode In colNodes
            If node.Tag IsNot Nothing Then
                If DirectCast(node.Tag, NodeTagInfo).NodeType = nodeType Then
                    Me._mainTreeView.SelectedNode = node
                    found = True
                    Exit For
                Else
                    If node.Nodes.Count > 0 Then
                        found = Treeview_SelectNode(node, nodeType)
                        If found Then Exit For
                    End If
                End If
            End If
        Next

        Return found

    End Function


#End Region

End Class
