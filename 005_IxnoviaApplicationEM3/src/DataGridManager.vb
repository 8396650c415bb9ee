''' <summary>
''' Prepares a Windows Forms grid for read-only, single-selection, full-row display and builds its
''' columns from a list of settings, casting the ixnoviaUniversal grid to DataGridView in both
''' methods. DataGridSettings clears the existing columns, detaches the data source, turns off
''' column auto-generation and sets a minimum row height of 25 with cell tooltips. Because it clears
''' columns, calling it after CreateDataGridColumns would remove the columns just added. With
''' auto-generation off, only the columns that CreateDataGridColumns adds appear once a data source
''' is bound. That method adds one text-box column per settings entry, using DataPropertyName as
''' both the column name and the bound property. It centers every header and applies the entry's
''' cell alignment, width and visibility, and a null or empty list adds nothing.
''' </summary>
Public Class DataGridManager
    Friend Class DataGridColumnSettings
        Private _DataPropertyName As String = ""
        Private _HeaderText As String = ""
        Private _Alignment As System.Windows.Forms.DataGridViewContentAlignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Private _Width As Integer = 0
        Private _Visible As Boolean = True

        Friend Sub New(ByVal dataPropertyName As String, ByVal headerText As String, ByVal alignment As System.Windows.Forms.DataGridViewContentAlignment, ByVal width As Integer, ByVal visible As Boolean)
            _DataPropertyName = dataPropertyName
            _HeaderText = headerText
            _Alignment = alignment
            _Width = width
            _Visible = visible
        End Sub

        Friend ReadOnly Property DataPropertyName() As String
            Get
                Return _DataPropertyName
            End Get
        End Property

        Friend ReadOnly Property HeaderText() As String
            Get
                Return _HeaderText
            End Get
        End Property

        Friend ReadOnly Property Alignment() As System.Windows.Forms.DataGridViewContentAlignment
            Get
                Return _Alignment
            End Get
        End Property

        Friend ReadOnly Property Width() As Integer
            Get
                Return _Width
            End Get
        End Property

        Friend ReadOnly Property Visible() As Boolean
            Get
                Return _Visible
            End Get
        End Property
    End Class

    Friend Shared Sub DataGridSettings(ByVal dataGrid As ixnoviaUniversal.DataGridview)
        With CType(dataGrid, System.Windows.Forms.DataGridView)
            .Columns.Clear()
            .AutoGenerateColumns = False
            .DataSource = Nothing
            .MultiSelect = False
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
            .RowTemplate.MinimumHeight = 25
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            .ShowCellToolTips = True
        End With
    End Sub

    Friend Shared Sub CreateDataGridColumns(ByVal dataGrid As ixnoviaUniversal.DataGridview, ByVal columnSettings As Generic.List(Of DataGridManager.DataGridColumnSettings))
        If Not columnSettings Is Nothing AndAlso columnSettings.Count > 0 Then
            For Each columnSetting As DataGridManager.DataGridColumnSettings In columnSettings
                Dim col As New DataGridViewTextBoxColumn
                col.Name = columnSetting.DataPropertyName
                col.HeaderText = columnSetting.HeaderText
                With col
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    .DataPropertyName = columnSetting.DataPropertyName
                    .DefaultCellStyle.Alignment = columnSetting.Alignment
                    .Width = columnSetting.Width
                    .Visible = columnSetting.Visible
                    CType(dataGrid, System.Windows.Forms.DataGridView).Columns.Add(col)
                End With
            Next
        End If
    End Sub
End Class
