' Shows a result set, passed in as an XML string, in a read-only data-bound grid. The constructor
' parses the XML into a DataSet, binds its resultSet table and adds a filter bar; any failure
' shows an error and closes the form. filterDataByValue parses the same stored XML again and
' returns a filtered DataView of its first table. The two Button handlers have no Handles clause
' and rebind the grid to the NewDataSet member.
Imports Infragistics.Win.UltraWinGrid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms
Imports System.Xml
Imports System.Data.SqlClient


Public Class Table
    Dim XML As String
    Dim EventNumber As String
    Dim QueryString As String


    Sub New(ByVal XML As String, ByVal EventNumber As String, ByVal QueryString As String, ByVal Text As String)
        MyBase.New()
        'Require by the Windows Form Designer
        InitializeComponent()
        Me.Text = Text
        Me.XML = XML
        Me.EventNumber = EventNumber
        Me.QueryString = QueryString
        ' Editing, adding and removing rows are all turned off, so the grid only displays data.
        GridDataBoundGrid1.EnableEdit = False
        GridDataBoundGrid1.EnableAddNew = False
        GridDataBoundGrid1.EnableRemove = False

        Try
            Dim ds As DataSet = New DataSet("NewDataSet")
            'Fill Thedataset
            Dim xmlDoc As XmlDocument = New XmlDocument

            ' Any failure while parsing or binding goes to the Catch, which tells the user and closes the form.
            xmlDoc.LoadXml(XML)

            ds.ReadXml(New XmlNodeReader(xmlDoc))

            ' Suspending binding keeps the grid from refreshing between the DataMember and
            ' DataSource changes.
            GridDataBoundGrid1.Binder.SuspendBinding()
            ' This member binds only if the DataSet built from the XML holds a table named
            ' resultSet.
            GridDataBoundGrid1.DataMember = "resultSet"
            GridDataBoundGrid1.DataSource = ds
            GridDataBoundGrid1.Binder.ResumeBinding()
            GridDataBoundGrid1.ResizeRowsBehavior = 1
            Dim filterBar As Syncfusion.Windows.Forms.Grid.GridFilterBar = New Syncfusion.Windows.Forms.Grid.GridFilterBar
            filterBar.WireGrid(GridDataBoundGrid1)
        Catch
            Dim LoadError As New Notification
            LoadError.LoadNotification(Notification.IsOKCancelEnum.OKOnly, Notification.MessageTypeEnum.MessageError, "Unable to open table", Notification.DialogModeEnum.ShowDialog, Nothing)
            Me.Close()
        End Try
    End Sub

    Private Sub Table_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub


    ''' <summary>
    ''' Builds one filter term per String or Int32 column of the first table, joins the terms with
    ''' logicConn and applies them to a new view. For value 5 with logicConn OR over columns Name
    ''' (String) and Qty (Int32), the filter is Name like '%5%' OR Qty &lt; 5.
    ''' </summary>
    Function filterDataByValue(ByVal value As String, ByVal logicConn As String) As DataView

        Dim sb As Object = New System.Text.StringBuilder()
        Dim j As Integer
        Dim xmlDoc As XmlDocument = New XmlDocument


        Dim ds As DataSet = New DataSet("NewDataSet")
        xmlDoc.LoadXml(XML)
        ds.ReadXml(New XmlNodeReader(xmlDoc))

        'Iterate over the columns to filter
        For j = 0 To ds.Tables(0).Columns.Count - 1


            Dim colType As String
            colType = ds.Tables(0).Columns(j).DataType.ToString()

            Select Case colType


                Case "System.String"
                    If sb.Length > 0 Then
                        sb.AppendFormat(" {0} ", logicConn)
                    End If
                    ' Single quotes in value are doubled so they stay inside the quoted literal.
                    sb.AppendFormat("{0} like '%{1}%'", ds.Tables(0).Columns(j).ColumnName, value.Replace("'", "''"))

                Case "System.Int32"
                    If sb.Length > 0 Then
                        sb.AppendFormat(" {0} ", logicConn)
                    End If
                    ' value goes in unquoted, so it has to read as a number for the filter to
                    ' parse.
                    sb.AppendFormat("{0} < {1}", ds.Tables(0).Columns(j).ColumnName, value)


            End Select

        Next
        ' Columns of other types add nothing; with no String or Int32 column the filter is empty
        ' and every row shows.
        Dim dv As DataView = New DataView(ds.Tables(0))
        dv.RowFilter = sb.ToString()

        Return dv

    End Function
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim ds As DataSet = New DataSet("NewDataSet")
        'Fill Thedataset
        Dim xmlDoc As XmlDocument = New XmlDocument

        xmlDoc.LoadXml(XML)

        ds.ReadXml(New XmlNodeReader(xmlDoc))

        GridDataBoundGrid1.Binder.SuspendBinding()
        GridDataBoundGrid1.DataMember = "NewDataSet"
        GridDataBoundGrid1.DataSource = ds
        GridDataBoundGrid1.Binder.ResumeBinding()

    End Sub
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' Any error while rebinding is ignored.
            GridDataBoundGrid1.ResetGridBounds()
            GridDataBoundGrid1.Binder.SuspendBinding()
            GridDataBoundGrid1.DataMember = "NewDataSet"
            GridDataBoundGrid1.Binder.ResumeBinding()
        Catch
        End Try
    End Sub

    Private Sub UltraButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub
End Class
