''' <summary>
''' Exports rows of Form1.ListViewEx1 to a file the user picks. Every export takes the address from
''' the item text and picks rows by the status in subitem 7, which UpdateListViewClass sets to "Not
''' Filtered" when it adds a row.
''' </summary>
Public Class SaveEmailClass
    ''' <summary>
    ''' All three exports reuse this one dialog instance, so the last folder and file name carry
    ''' over between calls. Only Filter is reset on each call.
    ''' </summary>
    Private savedialog As New SaveFileDialog
    ''' <summary>
    ''' Returns False and writes nothing when the dialog is cancelled; otherwise it writes one
    ''' address per line and returns True. filtertype must be exactly "All", "Filtered" or
    ''' "Skipped"; any other value matches no case, and an empty file is still saved.
    ''' </summary>
    Public Function saveastext(ByVal filtertype As String) As Boolean
        Dim savefilename As String = showsavedialog("Text File (*.txt)|*.txt", savedialog)
        ' "None" is the marker showsavedialog returns on Cancel. A real choice comes back as a
        ' full path, so it cannot equal this text.
        If savefilename = "None" Then
            Return False
        End If
        Dim emailarray As New Chilkat.StringArray
        ' Unique drops repeated addresses, so the file can have fewer lines than there are
        ' matching rows. Crlf makes SaveToFile end lines with CR LF.
        emailarray.Unique = True
        emailarray.Crlf = True
        Select Case filtertype
            Case "All"
                For Each item As ListViewItem In Form1.ListViewEx1.Items
                    emailarray.Append(item.Text)
                Next
            Case "Filtered"
                For Each item As ListViewItem In Form1.ListViewEx1.Items
                    ' The status compare is exact and case-sensitive. Rows still marked "Not
                    ' Filtered" never match here, so a "Filtered" export can be empty.
                    If item.SubItems(7).Text = "Filtered" Then
                        emailarray.Append(item.Text)
                    End If
                Next
            Case "Skipped"
                For Each item As ListViewItem In Form1.ListViewEx1.Items
                    If item.SubItems(7).Text = "Skipped" Then
                        emailarray.Append(item.Text)
                    End If
                Next
        End Select
        emailarray.SaveToFile(savefilename)
        Return True

    End Function
    ''' <summary>
    ''' Writes a header row and then one row per matching item. Unlike the text export it keeps
    ''' duplicate addresses. Cancel returns False, and a saved file returns True.
    ''' </summary>
    Public Function saveascsv(ByVal filtertype As String) As Boolean
        Dim savefilename As String = showsavedialog("CSV File (*.csv)|*.csv", savedialog)
        If savefilename = "None" Then
            Return False
        End If
        Dim bookexport As New GemBox.Spreadsheet.ExcelFile
        Dim sheetexport As GemBox.Spreadsheet.ExcelWorksheet = bookexport.Worksheets.Add("VEC Data1")
        ' Headers A to G match subitems 0 to 6: address, local part, syntax, MX, full check,
        ' source and domain. The status in subitem 7 only selects rows and is not written.
        sheetexport.Cells("A1").Value = "Email ID"
        sheetexport.Cells("B1").Value = "Probable Name"
        sheetexport.Cells("C1").Value = "Syntax Valid"
        sheetexport.Cells("D1").Value = "MX Valid"
        sheetexport.Cells("E1").Value = "100% Verification"
        sheetexport.Cells("F1").Value = "Source"
        sheetexport.Cells("G1").Value = "Domain"
        Select Case filtertype
            Case "All"
                ' i is the next free sheet row, and row 1 holds the headers. With three matching
                ' items, rows 2, 3 and 4 are filled and i ends at 5. Each case declares its own i.
                Dim i As Integer = 2
                For Each item As ListViewItem In Form1.ListViewEx1.Items
                    sheetexport.Cells("A" & i).Value = item.Text
                    sheetexport.Cells("B" & i).Value = item.SubItems(1).Text
                    sheetexport.Cells("C" & i).Value = item.SubItems(2).Text
                    sheetexport.Cells("D" & i).Value = item.SubItems(3).Text
                    sheetexport.Cells("E" & i).Value = item.SubItems(4).Text
                    sheetexport.Cells("F" & i).Value = item.SubItems(5).Text
                    sheetexport.Cells("G" & i).Value = item.SubItems(6).Text
                    i = i + 1
                Next
            Case "Filtered"
                Dim i As Integer = 2
                For Each item As ListViewItem In Form1.ListViewEx1.Items
                    ' Rows that don't match leave i unchanged, so the written rows have no gaps
                    ' between them.
                    If item.SubItems(7).Text = "Filtered" Then
                        sheetexport.Cells("A" & i).Value = item.Text
                        sheetexport.Cells("B" & i).Value = item.SubItems(1).Text
                        sheetexport.Cells("C" & i).Value = item.SubItems(2).Text
                        sheetexport.Cells("D" & i).Value = item.SubItems(3).Text
                        sheetexport.Cells("E" & i).Value = item.SubItems(4).Text
                        sheetexport.Cells("F" & i).Value = item.SubItems(5).Text
                        sheetexport.Cells("G" & i).Value = item.SubItems(6).Text
                        i = i + 1
                    End If
                Next
            Case "Skipped"
                Dim i As Integer = 2
                For Each item As ListViewItem In Form1.ListViewEx1.Items
                    If item.SubItems(7).Text = "Skipped" Then
                        sheetexport.Cells("A" & i).Value = item.Text
                        sheetexport.Cells("B" & i).Value = item.SubItems(1).Text
                        sheetexport.Cells("C" & i).Value = item.SubItems(2).Text
                        sheetexport.Cells("D" & i).Value = item.SubItems(3).Text
                        sheetexport.Cells("E" & i).Value = item.SubItems(4).Text
                        sheetexport.Cells("F" & i).Value = item.SubItems(5).Text
                        sheetexport.Cells("G" & i).Value = item.SubItems(6).Text
                        i = i + 1
                    End If
                Next
        End Select

        ' Writes the worksheet cells as comma-separated text, one line per sheet row, with the
        ' header line first.
        bookexport.SaveCsv(savefilename, GemBox.Spreadsheet.CsvType.CommaDelimited)
        Return True
    End Function
    ''' <summary>
    ''' Uses the same layout and row selection as saveascsv; only the dialog filter and the SaveXls
    ''' output differ. A column change has to be repeated in all three case blocks of both methods
    ''' to keep the exports in step.
    ''' </summary>
    Public Function saveasexcel(ByVal filtertype As String) As Boolean

        Dim savefilename As String = showsavedialog("Excel File (*.xls)|*.xls", savedialog)
        If savefilename = "None" Then
            Return False
        End If
        Dim bookexport As New GemBox.Spreadsheet.ExcelFile
        Dim sheetexport As GemBox.Spreadsheet.ExcelWorksheet = bookexport.Worksheets.Add("VEC Data1")
        sheetexport.Cells("A1").Value = "Email ID"
        sheetexport.Cells("B1").Value = "Probable Name"
        sheetexport.Cells("C1").Value = "Syntax Valid"
        sheetexport.Cells("D1").Value = "MX Valid"
        sheetexport.Cells("E1").Value = "100% Verification"
        sheetexport.Cells("F1").Value = "Source"
        sheetexport.Cells("G1").Value = "Domain"
        Select Case filtertype
            Case "All"
                Dim i As Integer = 2
                For Each item As ListViewItem In Form1.ListViewEx1.Items
                    sheetexport.Cells("A" & i).Value = item.Text
                    sheetexport.Cells("B" & i).Value = item.SubItems(1).Text
                    sheetexport.Cells("C" & i).Value = item.SubItems(2).Text
                    sheetexport.Cells("D" & i).Value = item.SubItems(3).Text
                    sheetexport.Cells("E" & i).Value = item.SubItems(4).Text
                    sheetexport.Cells("F" & i).Value = item.SubItems(5).Text
                    sheetexport.Cells("G" & i).Value = item.SubItems(6).Text
                    i = i + 1
                Next
            Case "Filtered"
                Dim i As Integer = 2
                For Each item As ListViewItem In Form1.ListViewEx1.Items
                    If item.SubItems(7).Text = "Filtered" Then
                        sheetexport.Cells("A" & i).Value = item.Text
                        sheetexport.Cells("B" & i).Value = item.SubItems(1).Text
                        sheetexport.Cells("C" & i).Value = item.SubItems(2).Text
                        sheetexport.Cells("D" & i).Value = item.SubItems(3).Text
                        sheetexport.Cells("E" & i).Value = item.SubItems(4).Text
                        sheetexport.Cells("F" & i).Value = item.SubItems(5).Text
                        sheetexport.Cells("G" & i).Value = item.SubItems(6).Text
                        i = i + 1
                    End If
                Next
            Case "Skipped"
                Dim i As Integer = 2
                For Each item As ListViewItem In Form1.ListViewEx1.Items
                    If item.SubItems(7).Text = "Skipped" Then
                        sheetexport.Cells("A" & i).Value = item.Text
                        sheetexport.Cells("B" & i).Value = item.SubItems(1).Text
                        sheetexport.Cells("C" & i).Value = item.SubItems(2).Text
                        sheetexport.Cells("D" & i).Value = item.SubItems(3).Text
                        sheetexport.Cells("E" & i).Value = item.SubItems(4).Text
                        sheetexport.Cells("F" & i).Value = item.SubItems(5).Text
                        sheetexport.Cells("G" & i).Value = item.SubItems(6).Text
                        i = i + 1
                    End If
                Next
        End Select
        ' SaveXls writes the binary .xls workbook format, which matches the filter offered in the
        ' dialog.
        bookexport.SaveXls(savefilename)
        Return True
    End Function
    ''' <summary>
    ''' Sets the filter on the dialog passed in; callers pass the shared field. It returns the
    ''' chosen full path, or "None" when the dialog result is Cancel.
    ''' </summary>
    Public Function showsavedialog(ByVal filtertext As String, ByVal savedialog As SaveFileDialog) As String
        savedialog.Filter = filtertext
        Dim rst As System.Windows.Forms.DialogResult = savedialog.ShowDialog()
        ' Only Cancel is tested, so any other result returns whatever FileName currently holds.
        If rst = Windows.Forms.DialogResult.Cancel Then
            Return "None"
        End If
        Return savedialog.FileName
    End Function
End Class
