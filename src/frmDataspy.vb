Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Imports System.Data.SqlServerCe

Public Class frmDataspy

#Region "Variablen"
    ''' <summary>
    ''' Left closed between operations; code that needs it opens it, and DbDataAdapter.Fill opens a
    ''' closed connection on its own.
    ''' </summary>
    Dim _Connection As DbConnection
    ''' <summary>
    ''' Holds the last full result, a schema collection or a table; Search binds copies and never
    ''' replaces it, so every search starts from all rows.
    ''' </summary>
    Dim _DataTable As DataTable
    ''' <summary>
    ''' Same provider as _Connection, so bgwLoad_DoWork can create an adapter and command of
    ''' matching kind.
    ''' </summary>
    Dim _ProviderFactory As DbProviderFactory
    ''' <summary>
    ''' Index-aligned with lbSchema because that list is bound to this list object.
    ''' </summary>
    Dim _Schemes As New List(Of String)
    ''' <summary>
    ''' Index-aligned with lbTable, which is bound to this list object.
    ''' </summary>
    Dim _Tables As New List(Of String)
    ''' <summary>
    ''' Passes the chosen table from the list handler to the worker, which gets no argument in that
    ''' case.
    ''' </summary>
    Dim _Table As String
    ''' <summary>
    ''' Accumulated DataTable.Select expression; emptied whenever a new table, collection, query or
    ''' source is loaded.
    ''' </summary>
    Dim _Filter As String
#End Region

#Region "Treeview Events"
    ''' <summary>
    ''' Shared handler for lbSchema and lbTable, attached by OpenQuery only after both lists are
    ''' bound. A schema collection is read synchronously into the grid; a table is loaded by bgwLoad
    ''' with no argument, so the worker builds the SELECT itself.
    ''' </summary>
    Private Sub lb_SelectedIndexChanged(sender As Object, e As EventArgs)

        _Filter = ""
        'If the Scheme or Table Index changes a new Request will be created
        If DirectCast(sender, ListBox).SelectedIndex < 0 Then
            Exit Sub
        End If
        _DataTable = TryCast(dgvContent.DataSource, DataTable)
        _DataTable.Dispose()
        _Connection.Open()
        If Not sender Is lbSchema Then
            If sender Is lbTable Then


                ' The table view shows the first panel of scContent; the schema view below hides
                ' it.
                scContent.Panel1Collapsed = False
                'Sollte ein Backgroundworker noch aktiv sein soll es nicht zu weiteren Thread kommen
                If bgwLoad.IsBusy Then
                    MessageBox.Show("Das Programm wertet noch eine vorherige Anfrage aus.")
                    _Connection.Close()
                    Exit Sub
                End If
                'Öffnet einen neuen Storm um die Daten aus der DB auszulesen
                _Table = _Tables(lbTable.SelectedIndex)
                ' No argument makes bgwLoad_DoWork take its table branch; _Table is set just
                ' before, on the UI thread.
                bgwLoad.RunWorkerAsync()
            End If
        Else
            scContent.Panel1Collapsed = True

            ' The collection name from the metadata list is passed back to GetSchema, so choosing
            ' "Tables" calls GetSchema("Tables").
            Dim Selected = _Schemes(lbSchema.SelectedIndex)
            Try
                _DataTable = _Connection.GetSchema(Selected)
                dgvContent.DataSource = _DataTable
            Catch ex As Exception
                MessageBox.Show("Datenbankschema konnte nicht ausgelesen werden werden")
            End Try

        End If
        ' Closed on every path that opened it; the worker's Fill reopens the connection itself
        ' when it finds it closed.
        _Connection.Close()
    End Sub
#End Region

#Region "Backgroundworker Events"

    ''' <summary>
    ''' Runs on the worker thread, so control access goes through Invoke. The argument picks the
    ''' query: btnGo means the typed statement in cbSuche, anything else means all rows of _Table.
    ''' </summary>
    Private Sub bgwLoad_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwLoad.DoWork

        Invoke(Sub()
                   lbTable.Enabled = False
                   lbSchema.Enabled = False
                   cbSuche.Enabled = False
                   btnGo.Enabled = False
               End Sub)

        ' A fresh table, so rows of the previous result are not merged into this one.
        _DataTable = New DataTable
        Using dataAdapter = _ProviderFactory.CreateDataAdapter()
            Using dataCommand = _ProviderFactory.CreateCommand
                dataAdapter.SelectCommand = dataCommand
                dataCommand.Connection = _Connection
                If e.Argument Is btnGo Then
                    ' cbSuche.Text is read on the UI thread through Invoke.
                    Invoke(Sub() dataCommand.CommandText = cbSuche.Text)
                    Try
                        dataAdapter.Fill(_DataTable)
                    Catch ex As Exception
                        MessageBox.Show(dataCommand.CommandText & ": Fehler bei SQL-Statement" & vbNewLine & ex.Message)
                    End Try
                Else
                    ' Backtick quoting is tried first and square brackets second: for table Orders
                    ' the worker runs SELECT * FROM `Orders`, and if the provider rejects it,
                    ' SELECT * FROM [Orders].
                    dataCommand.CommandText = "SELECT * FROM `" & _Table & "`"
                    Try
                        dataAdapter.Fill(_DataTable)
                    Catch ex As Exception
                        dataCommand.CommandText = "SELECT * FROM [" & _Table & "]"
                        Try
                            dataAdapter.Fill(_DataTable)
                        Catch ex2 As Exception
                            MessageBox.Show(dataCommand.CommandText & ": Fehler bei SQL-Statement" & vbNewLine & ex2.Message)
                        End Try
                    End Try
                End If

                ' Reached after success and after a caught error; cbSuche then shows the statement
                ' last run and the grid shows whatever was filled.
                Invoke(Sub()
                           cbSuche.Text = dataCommand.CommandText
                           dgvContent.DataSource = _DataTable

                           For Each p As String In cbSuche.Items
                               ' Exit Sub leaves only this lambda, so a statement already in the
                               ' history is not added again.
                               If p = cbSuche.Text Then Exit Sub
                           Next
                           cbSuche.Items.Add(cbSuche.Text)
                       End Sub)
            End Using
        End Using

        Invoke(Sub()
                   lbTable.Enabled = True
                   lbSchema.Enabled = True
                   cbSuche.Enabled = True
                   btnGo.Enabled = True
               End Sub)

    End Sub
#End Region


#Region "formEvents"

    ''' <summary>
    ''' Arguments pick the source: none opens a file dialog, one is a file path or else an OLE DB
    ''' connection string, two are a provider keyword (mysql, sqlite, sqlserver) and its connection
    ''' string. Other counts and unknown keywords open nothing.
    ''' </summary>
    Private Sub frmDataspy_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim args = My.Application.CommandLineArgs.ToArray
        Dim dataPath = ""
        ' Created before any source opens because ResetControls, run by OpenQuery, calls Clear on
        ' it.
        _DataTable = New DataTable

        If args.Length = 0 Then
            Dim dataDialog As New OpenFileDialog
            If Not dataDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                dataPath = dataDialog.FileName
                OpenWithFile(dataPath)
            End If
        ElseIf args.Length = 1 Then
            If File.Exists(args(0)) Then
                dataPath = args(0)
                OpenWithFile(dataPath)
            Else
                OpenQuery(OleDbFactory.Instance, args(0))
            End If
        ElseIf args.Length = 2 Then
            Select Case args(0).ToLower
                Case "mysql"
                    OpenQuery(MySqlClientFactory.Instance, args(1))
                Case "sqlite"
                    OpenQuery(SQLiteFactory.Instance, args(1))
                Case "sqlserver"
                    OpenQuery(SqlCeProviderFactory.Instance, args(1))
            End Select
        End If
    End Sub

    Private Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        ' Only text starting with "select " in any case passes: "SELECT id FROM t" runs, " select
        ' id" with a leading space does not.
        If Not cbSuche.Text.ToLower.StartsWith("select ") Then
            MessageBox.Show("Es sind nur Select-Statements erlaubt.")
            Exit Sub
        End If

        If bgwLoad.IsBusy Then
            MessageBox.Show("Das Programm wertet noch eine vorherige Anfrage aus.")
            Exit Sub
        End If

        _Filter = ""
        ' btnGo as argument tells the worker to run cbSuche.Text instead of a whole table.
        bgwLoad.RunWorkerAsync(btnGo)
    End Sub

    Private Sub tsmiOpen_Click(sender As Object, e As EventArgs) Handles tsmiOpen.Click
        Dim dataDialog As New OpenFileDialog
        Dim dataPath As String = ""
        If Not dataDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Exit Sub
        Else
            dataPath = dataDialog.FileName
            OpenWithFile(dataPath)
        End If
    End Sub

    Private Sub tsmiReadme_Click(sender As Object, e As EventArgs) Handles tsmiReadme.Click

        ' A relative path resolves against the current working directory.
        MessageBox.Show(File.ReadAllText(Path.GetFullPath(".\Readme.txt")))

    End Sub

    Private Sub tsmiSchemeShowHide_Click(sender As Object, e As EventArgs) Handles tsmiSchemeShowHide.Click
        scSelect.Panel1Collapsed = Not scSelect.Panel1Collapsed
    End Sub

    Private Sub tsmiExport_Click(sender As Object, e As EventArgs) Handles tsmiExport.Click

        Try
            ' The grid is found from the menu item's parent strip, whose SourceControl is the
            ' control the menu was opened on; any exception, including a failed cast, is ignored.
            DGVnachExcel(CType(CType(CType(sender, ToolStripMenuItem).GetCurrentParent, ContextMenuStrip).SourceControl, DataGridView))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgvContent_DragDrop(sender As Object, e As DragEventArgs) Handles dgvContent.DragDrop
        Dim dat As DataObject = CType(e.Data, DataObject)
        ' Only the first dropped file is opened.
        Dim dataPath = dat.GetFileDropList()(0)
        OpenWithFile(dataPath)
    End Sub

    Private Sub dgvContent_DragEnter(sender As Object, e As DragEventArgs) Handles dgvContent.DragEnter
        e.Effect = DragDropEffects.All
    End Sub

    Private Sub dgvContent_SelectionChanged(sender As Object, e As EventArgs) Handles dgvContent.SelectionChanged
        ' Search and Exclude are offered only while at least one cell is selected.
        tsmiExclude.Visible = Not dgvContent.SelectedCells.Count.Equals(0)
        tsmiSearch.Visible = Not dgvContent.SelectedCells.Count.Equals(0)
    End Sub

    ''' <summary>
    ''' Handler for tsmiSearch and tsmiExclude; sender picks equality or inequality. New groups join
    ''' an existing _Filter with AND, so a second search narrows the first.
    ''' </summary>
    Private Sub Search(sender As Object, e As EventArgs)

        For i = 0 To dgvContent.SelectedCells.Count - 1
            Dim c = dgvContent.SelectedCells(i)

            If Not String.IsNullOrEmpty(_Filter) Then
                ' Search joins consecutive selected cells of one column with OR and everything
                ' else with AND. Exclude always uses AND. Each group stands in parentheses, so
                ' cells A=1, A=2, B='x' give "([A] = 1 OR [A] = 2) AND ([B] = 'x')".
                If sender Is tsmiSearch AndAlso i > 0 AndAlso c.OwningColumn Is dgvContent.SelectedCells(i - 1).OwningColumn Then
                    _Filter &= " OR "
                ElseIf i > 0 Then
                    _Filter &= ") AND ("
                Else
                    _Filter &= " AND ("
                End If
            Else
                _Filter = "("
            End If

            ' DBNull shows as an empty string, so empty cells become IS NULL tests instead of
            ' comparisons.
            If c.Value.ToString = "" Then
                If sender Is tsmiSearch Then
                    _Filter &= "[" & c.OwningColumn.HeaderText & "] IS NULL "
                ElseIf sender Is tsmiExclude Then
                    _Filter &= "NOT [" & c.OwningColumn.HeaderText & "] IS NULL "
                End If
            Else

                Dim Vergleich = ""
                If sender Is tsmiExclude Then
                    Vergleich = "<>"
                Else
                    Vergleich = "="
                End If

                ' The literal follows the column type: text is quoted with quotes doubled, so
                ' O'Brien gives [Name] = 'O''Brien'; numbers use invariant culture, so 3.5 stays
                ' "3.5" under a German locale; dates go between # signs.
                Dim Dtype = c.OwningColumn.ValueType.ToString
                Select Case Dtype
                    Case "System.Text",
                        "System.String"
                        _Filter &= "[" & c.OwningColumn.HeaderText & "] " & Vergleich & " '"
                        _Filter &= c.Value.ToString.Replace("'", "''") & "'"
                    Case "System.Int16",
                        "System.Int32",
                        "System.Int64",
                        "System.Double",
                        "System.Decimal",
                        "System.Single",
                        "System.Boolean"
                        _Filter &= "[" & c.OwningColumn.HeaderText & "] " & Vergleich & " "
                        _Filter &= Convert.ToString(c.Value, CultureInfo.InvariantCulture)
                    Case "System.DateTime"
                        _Filter &= "[" & c.OwningColumn.HeaderText & "] " & Vergleich & " #"
                        ' Parsed in the current culture, then written in invariant form for the #
                        ' literal.
                        _Filter &= DateTime.Parse(c.Value.ToString).ToString(CultureInfo.InvariantCulture) & "#"
                End Select
            End If
        Next
        _Filter &= ")"

        ' The grid gets a copy, so _DataTable keeps all rows for the next search.
        dgvContent.DataSource = Nothing
        Dim foundRows = _DataTable.Select(_Filter)
        If foundRows.Length = 0 Then
            ' CopyToDataTable throws on an empty row set, so an empty clone with the same columns
            ' is shown.
            dgvContent.DataSource = _DataTable.Clone
        Else
            dgvContent.DataSource = foundRows.CopyToDataTable
        End If
    End Sub

#End Region

#Region "Globals"
    ''' <summary>
    ''' Provider and connection string follow the extension, case-insensitively; unknown extensions
    ''' open nothing. "mdb" and "accdb" also end with "db", so they are tested before the SQLite
    ''' branch.
    ''' </summary>
    Private Sub OpenWithFile(dataPath As String)
        If dataPath.ToLower.EndsWith("csv") Or dataPath.ToLower.EndsWith("txt") Then
            ' The Jet text driver treats a folder as a database, so Data Source is the file's
            ' directory and each text file there is a table, with the first line as header.
            OpenQuery(OleDbFactory.Instance, "Provider=Microsoft.Jet.OLEDB.4.0; Extended Properties=" & """text;HDR=Yes;FMT=Delimited""" & "; Data Source='" & New FileInfo(dataPath).DirectoryName & "';")

        ElseIf dataPath.ToLower.EndsWith("mdb") Then
            OpenQuery(OleDbFactory.Instance, "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=True; Data Source='" & dataPath & "';")

        ElseIf dataPath.ToLower.EndsWith("accdb") Then
            OpenQuery(OleDbFactory.Instance, "Provider=Microsoft.ACE.OLEDB.12.0;Data Source='" & dataPath & "'")

        ElseIf dataPath.ToLower.EndsWith("db") Then
            OpenQuery(SQLiteFactory.Instance, "Data Source=" & dataPath)

        ElseIf dataPath.ToLower.EndsWith("sdf") Then
            OpenQuery(SqlCeProviderFactory.Instance, "Data Source='" & dataPath & "';")

        ElseIf dataPath.ToLower.EndsWith("xls") Then
            OpenQuery(OleDbFactory.Instance, "Provider=Microsoft.Jet.OLEDB.4.0; Extended Properties=" & """" & "Excel 8.0" & """" & "; Data Source='" & dataPath & "';")

        ElseIf dataPath.ToLower.EndsWith("xlsx") Then
            OpenQuery(OleDbFactory.Instance, "Provider=Microsoft.ACE.OLEDB.12.0;Data Source='" & dataPath & "';" & "Extended Properties=" & """Excel 12.0 Xml;HDR=YES""" & ";")
        End If
    End Sub

    ''' <summary>
    ''' Opens a new source: resets the form, connects, loads collection and table names, then binds
    ''' both lists. The pieces of Connection are joined without separators.
    ''' </summary>
    Public Sub OpenQuery(ProviderFactory As DbProviderFactory, ParamArray Connection As String())

        ' Handlers are detached first, so clearing and rebinding the lists below starts no loads.
        ResetControls()
        _ProviderFactory = ProviderFactory
        _Connection = ProviderFactory.CreateConnection
        _Connection.ConnectionString = String.Concat(Connection)

        Try
            _Connection.Open()
        Catch ex As DbException
            ' A password error is recognised by the word "kennwort" in the provider message. Open
            ' is retried once with the entered Jet password. A second failure and any other error
            ' propagate.
            If ex.Message.ToLower.Contains("kennwort") Then
                Dim pw = InputBox("Bitte geben Sie das Kennwort ein.")
                _Connection.ConnectionString += ";Jet OLEDB:Database Password=" & pw & ";"
                _Connection.Open()
            Else
                Throw
            End If
        End Try

        'get the Treee object
        Dim Schema_ = _Connection.GetSchema()
        ' GetSchema without a name returns the metadata collections; column 0 holds each
        ' collection's name.
        _Schemes.AddRange(Schema_.AsEnumerable.Select(Function(dataRow) dataRow(0).ToString))
        _DataTable = Schema_
        dgvContent.DataSource = _DataTable
        Try
            'List all existing Tables
            Dim Tablecollection = _Connection.GetSchema("Tables")

            For Each Table As DataRow In Tablecollection.Rows
                ' Only rows typed "table" in any case are kept; a provider without this collection
                ' or these columns leaves the list empty, since errors are ignored.
                If Table("TABLE_TYPE").ToString.ToLower.Equals("table") Then _Tables.Add(Table("TABLE_NAME").ToString)
            Next

            Tablecollection.Dispose()

        Catch

        End Try
        _Connection.Close()

        'Re-Initialise component
        lbSchema.DataSource = Nothing
        ' Setting Nothing first makes the ListBox rebind the same list object, whose contents
        ' changed.
        lbSchema.DataSource = _Schemes
        lbTable.DataSource = Nothing
        lbTable.DataSource = _Tables

        'Add Events to the list
        AddHandler lbSchema.SelectedIndexChanged, AddressOf lb_SelectedIndexChanged
        ' Attached after binding, so the selection set by binding loads nothing; with
        ' RemoveHandler in ResetControls each handler is attached at most once.
        AddHandler lbTable.SelectedIndexChanged, AddressOf lb_SelectedIndexChanged
        AddHandler tsmiSearch.Click, AddressOf Search
        AddHandler tsmiExclude.Click, AddressOf Search

        Me.BringToFront()

    End Sub

    ''' <summary>
    ''' RemoveHandler on a handler that was never added does nothing, so this also works on the
    ''' first open.
    ''' </summary>
    Private Sub ResetControls()
        ' Detaches all events and clears the listboxes, datagrid and manualy written sql statements
        RemoveHandler lbSchema.SelectedIndexChanged, AddressOf lb_SelectedIndexChanged
        RemoveHandler lbTable.SelectedIndexChanged, AddressOf lb_SelectedIndexChanged
        RemoveHandler tsmiSearch.Click, AddressOf Search
        RemoveHandler tsmiExclude.Click, AddressOf Search

        _DataTable.Clear()
        _Schemes.Clear()
        _Tables.Clear()
        cbSuche.Text = ""
        _Filter = ""
    End Sub

#End Region

End Class
