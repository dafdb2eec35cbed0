Imports System.IO

''' <summary>
''' The tests run one at a time, and each opens the form on a fresh database made by
''' Driver.NewDatabase, passed as its command-line argument. Nothing as the first argument makes
''' every file dialog answer Cancel.
''' </summary>
Public Class GridTests

    ''' <summary>
    ''' The first "|"-separated field of each grid row is the id column. For the kunden table this
    ''' gives {"1", "2", "3"}.
    ''' </summary>
    Private Shared Function Ids(d As Driver) As String()
        Return d.Rows.Select(Function(r) r.Split("|"c)(0)).ToArray
    End Function

    <Fact>
    Public Sub PickingATableLoadsItsRowsAndPutsTheStatementIntoTheHistoryOnce()
        Using d As New Driver(Nothing, Driver.NewDatabase())
            d.Pick(d.Form.lbTable, "kunden")
            Assert.Equal({"1", "2", "3"}, Ids(d))
            Assert.Equal("SELECT * FROM `kunden`", d.Form.cbSuche.Text)
            d.Pick(d.Form.lbTable, "orte")
            ' Picking kunden a second time must not add its statement to the history again. The
            ' history keeps only the order in which each statement first appeared.
            d.Pick(d.Form.lbTable, "kunden")
            Assert.Equal({"SELECT * FROM `kunden`", "SELECT * FROM `orte`"}, d.Form.cbSuche.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub TheSchemaListShowsAndHidesAndShowsThePickedCollection()
        Using d As New Driver(Nothing, Driver.NewDatabase())
            d.Form.tsmiSchemeShowHide.PerformClick()
            Assert.False(d.Form.scSelect.Panel1Collapsed)
            d.Pick(d.Form.lbSchema, "Tables")
            ' The leading and trailing "|" match a whole cell, so the orte table must show up in a
            ' middle column of the schema row.
            Assert.Contains(d.Rows, Function(r) r.Contains("|orte|"))
            d.Form.tsmiSchemeShowHide.PerformClick()
            Assert.True(d.Form.scSelect.Panel1Collapsed)
        End Using
    End Sub

    <Fact>
    Public Sub GoRunsATypedSelect()
        Using d As New Driver(Nothing, Driver.NewDatabase())
            d.Go("SELECT name FROM kunden WHERE id > 1")
            Assert.Equal({"Bernd", "O'Brien"}, d.Rows)
            Assert.Contains("SELECT name FROM kunden WHERE id > 1", d.Form.cbSuche.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub GoRefusesWhatIsNoSelectAndReportsAFailingStatementAndStaysUsable()
        Using d As New Driver(Nothing, Driver.NewDatabase())
            d.Go("DELETE FROM kunden")
            Assert.Equal({"Es sind nur Select-Statements erlaubt."}, d.Messages)
            d.Go("select * from fehlt")
            ' Messages are only recorded on a 100 ms tick of the driver's timer, so the failure
            ' report can arrive after Go has returned.
            d.WaitFor(Function() d.Messages.Count = 2)
            Assert.StartsWith("select * from fehlt: Fehler bei SQL-Statement", d.Messages.Last)
            d.Go("select * from kunden")
            Assert.Equal({"1", "2", "3"}, Ids(d))
        End Using
    End Sub

    <Fact>
    Public Sub SucheAndAusschliessenMatchTextNumberDateAndEmptyCells()
        Using d As New Driver(Nothing, Driver.NewDatabase())
            ' Each Point is (row, column). For example, (2, 1) is O'Brien's name, which also tests
            ' quote escaping. (0, 3) is Anna's betrag of 1.5, and excluding it leaves only Bernd's
            ' 2.5. (1, 2) is Bernd's NULL datum.
            Dim cases = {(d.Form.tsmiSearch, New Point(2, 1), {"3"}),
                         (d.Form.tsmiExclude, New Point(0, 3), {"2"}),
                         (d.Form.tsmiSearch, New Point(0, 2), {"1"}),
                         (d.Form.tsmiSearch, New Point(1, 2), {"2"}),
                         (d.Form.tsmiExclude, New Point(1, 2), {"1", "3"})}
            For Each c In cases
                ' Reloading the table clears the filters left over from the previous case.
                d.Pick(d.Form.lbTable, "kunden")
                d.ContextMenu(c.Item1, c.Item2)
                Assert.Equal(c.Item3, Ids(d))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FiltersAddUpUntilTheNextLoadAndJoinCellsOfOneColumnWithOr()
        Using d As New Driver(Nothing, Driver.NewDatabase())
            d.Pick(d.Form.lbTable, "kunden")
            d.ContextMenu(d.Form.tsmiSearch, New Point(0, 1))
            d.ContextMenu(d.Form.tsmiExclude, New Point(0, 0))
            Assert.Empty(d.Rows)
            Assert.Equal(4, d.Form.dgvContent.Columns.Count)
            d.Go("select * from kunden")
            d.ContextMenu(d.Form.tsmiExclude, New Point(1, 0))
            ' After id 2 is excluded, grid rows 0 and 1 hold Anna and O'Brien. Searching both
            ' names joins them with OR, so ids 1 and 3 remain.
            d.ContextMenu(d.Form.tsmiSearch, New Point(0, 1), New Point(1, 1))
            Assert.Equal({"1", "3"}, Ids(d))
            d.ContextMenu(d.Form.tsmiExclude, New Point(0, 0))
            Assert.Equal({"3"}, Ids(d))
        End Using
    End Sub

    <Fact>
    Public Sub DatenNachExcelWritesBoldHeadersAndTheRowsWithoutTheNewRowPlaceholder()
        Dim sheet = Path.Combine(Path.GetTempPath(), "Mappe1.txt")
        ' Deleting the file first ensures that the lines read later come from this export.
        File.Delete(sheet)
        Using d As New Driver(Nothing, Driver.NewDatabase())
            d.Pick(d.Form.lbTable, "kunden")
            d.Form.dgvContent.AllowUserToAddRows = True
            d.ContextMenu(d.Form.tsmiExport)
            Dim lines = File.ReadAllLines(sheet)
            Assert.Equal({"*id*", "*name*", "*datum*", "*betrag*"}, lines(0).Split(vbTab))
            ' With the placeholder row switched on, the file still has only four lines: the header
            ' and three data rows.
            Assert.Equal(4, lines.Length)
            Assert.StartsWith("3" & vbTab & "O'Brien" & vbTab, lines(3))
        End Using
    End Sub

    <Fact>
    Public Sub LiesmichShowsTheReadme()
        Using d As New Driver(Nothing, Driver.NewDatabase())
            d.Form.tsmiReadme.PerformClick()
            Assert.Equal({File.ReadAllText("Readme.txt")}, d.Messages)
        End Using
    End Sub
End Class
