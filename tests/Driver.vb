Imports System.Collections.ObjectModel
Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts frmDataspy as the program does and answers its modal dialogs as a user would.</summary>
Friend Class Driver
    Implements IDisposable

    Public ReadOnly Form As frmDataspy
    ''' <summary>The texts of the message boxes answered so far.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The file name the next file dialog is answered with; Nothing cancels it.</summary>
    Public FileAnswer As String
    Private ReadOnly Closer As New Timer With {.Interval = 100}
    Private ReadOnly Answered As New HashSet(Of Form)

    Public Sub New(fileAnswer As String, ParamArray args As String())
        Me.FileAnswer = fileAnswer
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).
            SetValue(Global.Dataspy.My.MyProject.Application, New ReadOnlyCollection(Of String)(args))
        AddHandler Closer.Tick, AddressOf AnswerDialogs
        Closer.Start()
        Form = New frmDataspy
        Form.Show()
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso Answered.Add(f)).ToList
            Dim buttons = dialog.Controls.OfType(Of Button)
            If dialog.GetType.Name = "MessageBoxForm" Then
                Messages.Add(dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog))
                dialog.BeginInvoke(Sub() buttons.First.PerformClick())
            ElseIf FileAnswer Is Nothing Then
                dialog.BeginInvoke(Sub() buttons.First(Function(b) b.Text = "Cancel").PerformClick())
            Else
                dialog.BeginInvoke(Sub()
                                       dialog.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileAnswer
                                       buttons.First(Function(b) b.Text = "Open").PerformClick()
                                   End Sub)
            End If
        Next
    End Sub

    ''' <summary>Lets the form work until the condition holds, for at most 20 seconds.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline = Now.AddSeconds(20)
        Do Until condition() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Function Tables() As String()
        Return Form.lbTable.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray
    End Function

    ''' <summary>The grid's rows, each as its formatted cells joined by "|".</summary>
    Public Function Rows() As String()
        Return Form.dgvContent.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.FormattedValue))).ToArray
    End Function

    ''' <summary>Picks an entry in a list as a click does and waits for the load it starts.</summary>
    Public Sub Pick(list As ListBox, entry As String)
        list.SelectedIndex = -1
        list.SelectedIndex = list.Items.IndexOf(entry)
        WaitFor(Function() Not Form.bgwLoad.IsBusy AndAlso Form.btnGo.Enabled)
    End Sub

    ''' <summary>Types a statement into the query box, presses Go and waits for its result.</summary>
    Public Sub Go(statement As String)
        Form.cbSuche.Text = statement
        Form.btnGo.PerformClick()
        WaitFor(Function() Not Form.bgwLoad.IsBusy AndAlso Form.btnGo.Enabled)
    End Sub

    ''' <summary>Selects the given cells (row, column) of the grid and clicks an item of its context menu.</summary>
    Public Sub ContextMenu(item As ToolStripMenuItem, ParamArray cells As Point())
        Form.dgvContent.ClearSelection()
        For Each cell In cells
            Form.dgvContent.Rows(cell.X).Cells(cell.Y).Selected = True
        Next
        ' The grid gets WM_CONTEXTMENU, as from the menu key: the menu opens over it with the grid as its source.
        Dim contextMenuKey = Message.Create(Form.dgvContent.Handle, &H7B, Form.dgvContent.Handle, New IntPtr(-1))
        GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.dgvContent, {contextMenuKey})
        item.PerformClick()
        Form.DGVContextMenuStrip.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Stop()
        Form.Close()
        Form.Dispose()
    End Sub

    ''' <summary>Makes an SQLite file with the tables kunden (three rows) and orte (empty).</summary>
    Public Shared Function NewDatabase(Optional ending As String = ".db") As String
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ending)
        Using connection As New SQLiteConnection("Data Source=" & file)
            connection.Open()
            Using command = connection.CreateCommand
                command.CommandText = "CREATE TABLE kunden (id INTEGER, name TEXT, datum DATETIME, betrag REAL);
                    INSERT INTO kunden VALUES (1, 'Anna', '2024-01-02', 1.5), (2, 'Bernd', NULL, 2.5), (3, 'O''Brien', '2024-03-04', 1.5);
                    CREATE TABLE orte (ort TEXT);"
                command.ExecuteNonQuery()
            End Using
        End Using
        Return file
    End Function
End Class
