' Saves a grid of encoding jobs as text and loads jobs back into the grid. Each grid row becomes
' one line of "<Column=Value>" tags, written after a "<FileVersion=...>" line, and the Comments
' column is skipped in both directions. Loading reads from a file when the stored path exists, and
' otherwise treats that same string as the job text itself. Each line is split by column name
' through getColData, the Filename is made unique among the loaded rows with getNewName, and the
' rows are renumbered once all lines are read.
Imports System.IO
Namespace Encode_It
Public Class JobHandler
    Private filenameOrStringData As String
    Private MyDataGrid As DataGridView
    Public Sub New(ByVal FilenameOrStringDataIn As String, ByVal dgView As DataGridView)
        filenameOrStringData = FilenameOrStringDataIn
        MyDataGrid = dgView
    End Sub
    ''' <summary>
    ''' Returns 1 on success, or 0 after showing the exception message. File.CreateText creates or
    ''' overwrites the file, so for saving the stored string must be a path and not job text.
    ''' </summary>
    Public Function WriteGridToFileOrMemory() As Integer
        Dim newFile As System.IO.StreamWriter = Nothing
        Try
            Dim lTemp As String = ""
            newFile = File.CreateText(filenameOrStringData)
            Dim ver As String = AppInfo.version.ToString
            newFile.WriteLine("<FileVersion=" & ver & ">")
            For Each row As DataGridViewRow In MyDataGrid.Rows
                For Each cell As DataGridViewCell In row.Cells
                    If Not cell.OwningColumn.Name = "Comments" Then
                        ' A row with Filename "a.mkv" and Source "x" gives
                        ' "<Filename=a.mkv><Source=x>". A cell with no value becomes an empty tag
                        ' such as "<Source=>", because VB's & treats Nothing as "".
                        lTemp += ("<" & cell.OwningColumn.Name & "=" & cell.Value & ">")
                    End If
                Next
                newFile.WriteLine(lTemp)
                ' Resetting lTemp here keeps each line limited to its own row's cells.
                lTemp = ""
            Next
            newFile.Close()
        Catch Ex As Exception
            ' The writer is Nothing when CreateText itself failed, so it is closed only when it
            ' was opened.
            If newFile IsNot Nothing Then newFile.Close()
            MsgBox(Ex.Message)
            Return 0
        End Try
        Return 1
    End Function
    Public Function WriteFileOrMemoryToGrid() As Integer
        ' Clearing first makes a load replace the grid's contents, so getNewName checks names only
        ' against rows added by this same load.
        MyDataGrid.Rows.Clear()
        Dim inFile As System.IO.StreamReader
        ' If no file exists at that path, the text itself is parsed as job data, read as UTF-8 (the
        ' writer's encoding), so the "±" of the Options survive.
        If System.IO.File.Exists(filenameOrStringData) Then
            inFile = New System.IO.StreamReader(System.IO.File.OpenText(filenameOrStringData).BaseStream)
        Else
            inFile = New System.IO.StreamReader(New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(filenameOrStringData)))
        End If
        Do Until inFile.EndOfStream
            Dim TempString As String = inFile.ReadLine
            Dim fileVersion As String = getColData("<FileVersion=", TempString)
            ' Removes the version tag from whichever line holds it. The header line then becomes
            ' empty and is skipped on the next line.
            TempString = TempString.Replace("<FileVersion=" & fileVersion & ">", "")

            If TempString = "" Then Continue Do

            Dim filterList As New ArrayList
            ' Values are collected in grid column order with Comments left out, and CreateCells
            ' places them in that order.
            For Each tCol As DataGridViewColumn In MyDataGrid.Columns
                Select Case tCol.Name
                    Case Is = "Filename"
                        filterList.Add(getNewName(getColData(tCol.Name & "=", TempString), MyDataGrid.Rows, Nothing))
                    Case Is = "Comments"
                        'do nothing
                    Case Else
                        filterList.Add(getColData(tCol.Name & "=", TempString))
                End Select
            Next

            ' The tooltip uses the fifth and second collected values, so it depends on the grid's
            ' column order. A grid with fewer than five non-Comments columns would make
            ' filterList(4) throw.
            Dim tip As String = "  Name: " & filterList(4).ToString & vbNewLine & "Source: " & filterList(1).ToString
            ' The row is filled before it joins the grid, so the RowsAdded handler can read its values.
            Dim newRow As DataGridViewRow = CType(MyDataGrid.RowTemplate.Clone, DataGridViewRow)
            newRow.CreateCells(MyDataGrid, filterList.ToArray)
            MyDataGrid.Rows(MyDataGrid.Rows.Add(newRow)).Cells("Filename").ToolTipText = tip
        Loop
        inFile.Close()
        ' Runs once after every line is added, not per row.
        renumberRows(MyDataGrid)
    End Function
End Class
End Namespace
