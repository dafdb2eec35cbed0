' Copies a DataGridView into a new, visible Excel workbook: header texts go bold into row 1 and
' each grid row goes one sheet row lower. Cells holding a Bitmap or a byte array become images
' pasted through the clipboard, while all other cells get their formatted value as text. Each
' image is put on the clipboard, its cell sized and selected, then pasted, in that order.
Imports Microsoft.Office.Interop

Module mdlStricktOff
    ''' <summary>
    ''' DataGridView nach Excel exportieren
    ''' </summary>
    ''' <param name="DGV">das zu exportierende DataGridView</param>
    Friend Sub DGVnachExcel(ByVal DGV As DataGridView)

        Dim App As New Excel.Application
        App.Visible = True

        Dim WB As Excel.Workbook
        Dim WSH As Excel.Worksheet

        WB = App.Workbooks.Add  'Neue Arbeitsmappe anlegen
        WSH = WB.ActiveSheet    'Arbeitsblatt festlegen

        With DGV
            'Spaltenüberschriften einsetzen
            For SpaltenNr As Integer = 0 To .Columns.Count - 1
                WSH.Cells(1, SpaltenNr + 1).Value = .Columns(SpaltenNr).HeaderText
                WSH.Cells(1, SpaltenNr + 1).Font.Bold = True
            Next


            'Zellinhalte und Bilder exportieren
            Dim endWert As Integer = .Rows.Count
            ' The new-row placeholder at the bottom is skipped, so 5 rows with AllowUserToAddRows
            ' on export grid rows 0 to 3.
            If .AllowUserToAddRows = True Then endWert -= 1

            For RowNr As Integer = 0 To endWert - 1
                For ColNr As Integer = 0 To .Columns.Count - 1
                    ' The exact type comparison means only Bitmap values take this path; other
                    ' Image types reach the text branch.
                    If Not .Rows(RowNr).Cells(ColNr).Value Is Nothing AndAlso
                             .Rows(RowNr).Cells(ColNr).Value.GetType() Is GetType(Bitmap) Then
                        Dim addedImage As Image = DirectCast(.Rows(RowNr).Cells(ColNr).Value, Image)
                        Clipboard.SetDataObject(addedImage)
                        WSH.Cells(RowNr + 2, ColNr + 1).RowHeight = 38.25
                        WSH.Cells(RowNr + 2, ColNr + 1).ColumnWidth = 38.25
                        WSH.Cells(RowNr + 2, ColNr + 1).Select()
                        WSH.Paste()
                    ElseIf Not .Rows(RowNr).Cells(ColNr).Value Is Nothing AndAlso
                             .Rows(RowNr).Cells(ColNr).Value.GetType() Is GetType(Byte()) Then
                        ' Byte arrays are decoded by Image.FromStream, and the stream stays open
                        ' until after the paste.
                        Dim bytearray() As Byte = DirectCast(.Rows(RowNr).Cells(ColNr).Value, Byte())

                        Using ms As New IO.MemoryStream(bytearray)
                            Dim jpg1 As Image = Image.FromStream(ms)
                            Clipboard.SetDataObject(jpg1)
                            WSH.Cells(RowNr + 2, ColNr + 1).RowHeight = 38.25
                            WSH.Cells(RowNr + 2, ColNr + 1).ColumnWidth = 38.25
                            WSH.Cells(RowNr + 2, ColNr + 1).Select()
                            WSH.Paste()
                            jpg1.Dispose()
                        End Using
                    Else
                        ' Row 1 holds headers, so grid row 0 lands in sheet row 2.
                        WSH.Cells(RowNr + 2, ColNr + 1).Value = .Rows(RowNr).Cells(ColNr).FormattedValue.ToString
                    End If
                Next
            Next
        End With

        ' Auto-fit runs once, after every value has been written.
        App.Cells.Columns.AutoFit()
    End Sub
End Module
