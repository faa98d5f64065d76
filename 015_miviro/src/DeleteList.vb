''' <summary>
''' A modal dialog that lists deletion candidates in a grid, lets the user tick the ones to delete,
''' and hands the caller's list back. LoadDialog stores the caller's list and starting count, then
''' opens the form. The Load handler builds a DataTable from that list and binds it to the grid.
''' Each checkbox change toggles the matching item's Checked flag through ModifyCollection and
''' updates a running count that enables or disables OK. Pressing OK keeps the list as edited, while
''' Cancel or any other close empties it, so the caller gets an empty list whenever the user did not
''' confirm.
''' </summary>
Public Class DeleteList
    ''' <summary>
    ''' Caller-owned list. Items are changed in place and returned by reference, so the caller sees
    ''' every change.
    ''' </summary>
    Dim DeleteCollection As List(Of DeleteItem)
    Dim Caption As String
    ''' <summary>
    ''' Running count of approved items. It starts at the value the caller passes, not at a count of
    ''' Checked items, and it alone decides whether OK is enabled.
    ''' </summary>
    Dim ApprovedCounter As Integer
    ''' <summary>
    ''' Set only by OKBtn_Click. The FormClosed handler reads it to decide whether to keep or clear
    ''' the list.
    ''' </summary>
    Dim Delete As Boolean = False

    Private Sub DeleteList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UltraGroupBox2.Appearance.BackColor = Public_Subs.FormBackColor1
        UltraGroupBox2.Appearance.BackColor2 = Public_Subs.FormBackColor2
        UltraGroupBox2.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Circular

        ' Load runs inside ShowDialog, after LoadDialog has set the fields, so a starting count of
        ' zero means OK stays disabled until something is ticked.
        If ApprovedCounter = 0 Then
            OKBtn.Enabled = False
        End If

        UltraGrid1.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        UltraGrid1.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        UltraGrid1.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        UltraGrid1.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        UltraGrid1.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        UltraGrid1.DisplayLayout.GroupByBox.Hidden = True

        UltraGrid1.DisplayLayout.Override.ActiveRowAppearance.BackColor = Color.GhostWhite
        UltraGrid1.DisplayLayout.Override.ActiveRowAppearance.BackColor2 = Color.LightGray
        UltraGrid1.DisplayLayout.Override.ActiveRowAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraGrid1.DisplayLayout.Override.ActiveRowAppearance.ForeColor = Color.Black

        UltraGrid1.DisplayLayout.Override.SelectedRowAppearance.BackColor = Color.GhostWhite
        UltraGrid1.DisplayLayout.Override.SelectedRowAppearance.BackColor2 = Color.LightGray
        UltraGrid1.DisplayLayout.Override.SelectedRowAppearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraGrid1.DisplayLayout.Override.SelectedRowAppearance.ForeColor = Color.Black

        'create a temp. datatable (store data from listCollection)
        Dim ds As New DataSet
        ' Temporary table that mirrors DeleteCollection. Grid edits are not written back through
        ' it; ModifyCollection updates the list items directly.
        Dim dt As New DataTable("Table")

        Dim Column0 As DataColumn
        Dim Column1 As DataColumn
        Dim Column2 As DataColumn
        Dim Column3 As DataColumn
        Dim Column4 As DataColumn
        Dim Column5 As DataColumn

        Column0 = New System.Data.DataColumn("ID", GetType(System.String))
        Column1 = New System.Data.DataColumn("Delete", GetType(System.Boolean))
        Column2 = New System.Data.DataColumn("Name", GetType(System.String))
        Column3 = New System.Data.DataColumn("Remark", GetType(System.String))
        Column4 = New System.Data.DataColumn("Enabled", GetType(System.Boolean))
        ' Rows added at the end of this method supply only five values, so this column stays
        ' DBNull and the height scaling in InitializeRow is skipped for them.
        Column5 = New System.Data.DataColumn("WorkflowCounter", GetType(System.Boolean))

        dt.Columns.AddRange(New System.Data.DataColumn() {Column0, Column1, Column2, Column3, Column4, Column5})
        ds.Tables.Add(dt)

        ' Binding creates band 0 with the six columns in the order above, so the index-based
        ' column settings below depend on that order.
        UltraGrid1.DataSource = ds
        UltraGrid1.DisplayLayout.Bands(0).Columns(0).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
        UltraGrid1.DisplayLayout.Bands(0).Columns(0).Width = 0
        ' The hidden ID column still carries the value that the CellChange handler reads as
        ' Cells(0) to find the list item.
        UltraGrid1.DisplayLayout.Bands(0).Columns(0).Hidden = True
        ' The Delete checkbox is the only cell left editable by clicking. Name and Remark select
        ' the whole row instead of entering edit mode.
        UltraGrid1.DisplayLayout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
        UltraGrid1.DisplayLayout.Bands(0).Columns(1).MinWidth = 60
        UltraGrid1.DisplayLayout.Bands(0).Columns(1).MaxWidth = 60

        UltraGrid1.DisplayLayout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
        UltraGrid1.DisplayLayout.Bands(0).Columns(2).MinWidth = 60
        UltraGrid1.DisplayLayout.Bands(0).Columns(2).MaxWidth = 200
        UltraGrid1.DisplayLayout.Bands(0).Columns(2).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGrid1.DisplayLayout.Bands(0).Columns(3).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.FormattedText
        UltraGrid1.DisplayLayout.Bands(0).Columns(3).MinWidth = 200
        UltraGrid1.DisplayLayout.Bands(0).Columns(3).MaxWidth = Integer.MaxValue
        UltraGrid1.DisplayLayout.Bands(0).Columns(3).CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGrid1.DisplayLayout.Bands(0).Columns(3).CellMultiLine = Infragistics.Win.DefaultableBoolean.True
        UltraGrid1.DisplayLayout.Bands(0).Columns(4).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
        UltraGrid1.DisplayLayout.Bands(0).Columns(4).Width = 0
        UltraGrid1.DisplayLayout.Bands(0).Columns(4).Hidden = True
        UltraGrid1.DisplayLayout.Bands(0).Columns(5).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        UltraGrid1.DisplayLayout.Bands(0).Columns(5).Width = 0
        UltraGrid1.DisplayLayout.Bands(0).Columns(5).Hidden = True

        ' Columns are resized to fill the grid width, and row heights may grow to fit multi-line
        ' Remark text.
        UltraGrid1.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGrid1.DisplayLayout.Override.RowSizingArea = Infragistics.Win.UltraWinGrid.RowSizingArea.EntireRow
        UltraGrid1.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree

        Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each Column In UltraGrid1.DisplayLayout.Bands(0).Columns
            Column.Header.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            Column.Header.Appearance.BackColor = Color.Silver
            Column.Header.Appearance.BackColor2 = Color.DimGray
            Column.Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Next Column

        ' Loop the cell Collection
        For Each item As DeleteItem In DeleteCollection
            ' Add a row
            ds.Tables(0).Rows.Add(item.Index, item.Checked, item.Name, item.Remark, item.Enabled)
        Next

    End Sub

    ''' <summary>
    ''' Runs for each row as it is bound. Disabled rows have their checkbox forced off and are
    ''' shaded gray with the remark in dark red.
    ''' </summary>
    Private Sub UltraGrid1_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles UltraGrid1.InitializeRow
        Dim EnabledState As Boolean = CBool(e.Row.Cells("Enabled").Value)
        If Not EnabledState Then
            e.Row.Cells("Delete").Value = False
            e.Row.Cells("Remark").Appearance.ForeColor = Color.DarkRed
            e.Row.Appearance.BackColor = Color.Gainsboro
            e.Row.Appearance.BackColor2 = Color.White
            e.Row.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        End If

        'Resize row height by workflow counter
        If e.Row.Cells("WorkflowCounter").Value IsNot DBNull.Value Then
            ' Only a positive count scales the row; the height is multiplied by the counter.
            If e.Row.Cells("WorkflowCounter").Value > 0 Then
                e.Row.Height = e.Row.Height * e.Row.Cells("WorkflowCounter").Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blocks activating any cell in a disabled row, so its checkbox cannot be ticked and no
    ''' CellChange reaches ModifyCollection for it.
    ''' </summary>
    Private Sub UltraGrid1_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles UltraGrid1.BeforeCellActivate
        If e.Cell.Row.Cells("Enabled").Value = False Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Mode 1 only relabels the OK button. The rest of the flow is the same. Returns the same list
    ''' that was passed in, either edited or emptied.
    ''' </summary>
    Public Function LoadDialog(ByVal Caption As String, ByVal DeleteCollection As List(Of DeleteItem), ByVal ApprovedCounter As Integer, Optional ByVal Mode As Integer = 0) As List(Of DeleteItem)
        If Mode = 1 Then
            OKBtn.Text = "Reset"
        End If
        UltraLabel1.Text = Caption
        Me.DeleteCollection = DeleteCollection
        Me.ApprovedCounter = ApprovedCounter
        ' Blocks until the form closes. By then the Cancel, OK or FormClosed handlers have already
        ' decided the list's contents.
        ShowDialog(ParentForm)

        ' Returns the parameter, which is the same reference as the field, so clearing the field
        ' on cancel empties this result too.
        Return DeleteCollection
    End Function

    ''' <summary>
    ''' Despite the name, this handles CellChange, so it fires as the checkbox is toggled and passes
    ''' the hidden ID to ModifyCollection.
    ''' </summary>
    Private Sub UltraGrid1_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles UltraGrid1.CellChange
        ModifyCollection(e.Cell.Row.Cells(0).Value)
    End Sub

    ''' <summary>
    ''' Flips every item whose Index matches, rather than copying the cell's value. Grid and list
    ''' therefore stay in step only if each change event comes from one real toggle.
    ''' </summary>
    Public Sub ModifyCollection(ByVal RecordNumber As Integer)
        For Each item As DeleteItem In DeleteCollection
            If item.Index = RecordNumber Then
                If Not item.Checked Then
                    item.Checked = True
                    ' Example: starting from 0, ticking one row gives 1 and enables OK. Unticking
                    ' it gives 0 and disables OK again. If two items share an index, one toggle
                    ' moves the count by two.
                    ApprovedCounter += 1
                Else
                    item.Checked = False
                    ApprovedCounter -= 1
                End If
            End If
        Next

        If ApprovedCounter = 0 Then
            OKBtn.Enabled = False
        Else
            OKBtn.Enabled = True
        End If
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        ' Emptying the shared list tells the caller nothing was confirmed. Close then triggers
        ' FormClosed, which clears the list again.
        DeleteCollection.Clear()
        Close()
    End Sub

    Private Sub OnmyFormClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosed
        ' Covers closing by means other than the buttons, such as the title bar, so only an OK
        ' press keeps the selections.
        If Not Delete = True Then
            DeleteCollection.Clear()
        End If
    End Sub

    Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
        ' The flag must be set before DialogResult closes the form, because FormClosed reads it
        ' during that close.
        Delete = True
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
