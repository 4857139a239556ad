' Saves the rows of a job grid to a line-based text file and loads such text back into the grid,
' from either a file path or the text itself. WriteGridToDisk writes one "<FileVersion=...>"
' header line, then one line of "<Column=Value>" pairs per row. WriteFileOrMemoryToGrid clears the
' grid and parses each line into a new row, with a tooltip on its Filename cell. Both methods use
' the string and grid given to the constructor.
Imports System.IO

Namespace Encode_It
Public Class JobHandler
    ''' <summary>
    ''' Holds either a path or, when no file exists at that path, grid text that
    ''' WriteFileOrMemoryToGrid parses directly.
    ''' </summary>
    Dim filenameOrStringData As String
    Dim MyDataGrid As DataGridView
    Sub New(ByVal FilenameOrStringDataIn As String, ByVal dgView As DataGridView)
        filenameOrStringData = FilenameOrStringDataIn
        MyDataGrid = dgView
    End Sub
    Function WriteGridToDisk() As Integer
        Dim datafileToRead As StreamWriter = Nothing
        Try
            Dim s As String = ""
            datafileToRead = File.CreateText(filenameOrStringData)
            Dim versionStr As String = AppInfo.version.ToString()
            ' With version 2.1 the header reads "<FileVersion=2.1>", the exact tag the reader
            ' strips from each line.
            Dim fVersion As String = fVersionStr & versionStr & ">"
            datafileToRead.WriteLine(fVersion)
            For Each currRow As DataGridViewRow In MyDataGrid.Rows
                ' Skips the grid's placeholder row for new entries.
                If currRow.IsNewRow Then Continue For
                For Each cell As DataGridViewCell In currRow.Cells
                    ' Comments cells are never written, so a reload leaves them empty.
                    If cell.OwningColumn.Name <> dgComments Then
                        ' Convert.ToString turns an empty cell into "", which gives a pair such as
                        ' "<FPS=>".
                        s += "<" & cell.OwningColumn.Name & "=" & Convert.ToString(cell.Value) & ">"
                    End If
                Next
                datafileToRead.WriteLine(s)
                s = ("")
            Next

            datafileToRead.Close()
        Catch ex As Exception
            ' On any failure the writer is closed if it was opened, the message is shown and 0 is
            ' returned, while 1 means every row was written.
            If datafileToRead IsNot Nothing Then datafileToRead.Close()
            MsgBox(ex.Message)
            Return 0
        End Try
        Return 1
    End Function

    Function WriteFileOrMemoryToGrid() As Integer
        MyDataGrid.Rows.Clear()
        Dim datafileToRead As StreamReader
        ' A string that is not an existing file path is read as the file text itself, from a UTF-8
        ' memory stream.
        If File.Exists(filenameOrStringData) Then
            datafileToRead = New StreamReader(File.OpenText(filenameOrStringData).BaseStream)
        Else

            datafileToRead = New StreamReader(New MemoryStream(Text.Encoding.UTF8.GetBytes(filenameOrStringData)))
        End If
        While datafileToRead.EndOfStream = False
            Dim fileLine As String = datafileToRead.ReadLine()
            Dim versionString As String = GetColData(fVersionStr, fileLine)
            ' Removing the version tag leaves the header line empty, so the next check skips it.
            fileLine = fileLine.Replace(fVersionStr & versionString & ">", "")
            If fileLine = "" Then Continue While
            Dim colDataAL As ArrayList = New ArrayList
            For Each dgc As DataGridViewColumn In MyDataGrid.Columns
                Select Case dgc.Name
                    Case dgFileName
                        ' The Filename value goes through getNewName, which is given the rows
                        ' loaded so far, before it is stored.
                        colDataAL.Add(getNewName(GetColData(dgc.Name & "=", fileLine), MyDataGrid.Rows, Nothing))
                    Case dgComments

                        Continue For
                    Case Else
                        colDataAL.Add(GetColData(dgc.Name & "=", fileLine))
                End Select

            Next
            ' The indexes count only the non-Comments columns, in grid order. With the dgColumns
            ' order, 4 is Filename and 1 is FullPath.
            Dim tpStr As String = ToolTxtTpName & colDataAL(4).ToString & ControlChars.NewLine & ToolTxtTpSrc & colDataAL(1).ToString

            Dim newRowIdx As Integer = MyDataGrid.Rows.Add(colDataAL.ToArray)
            MyDataGrid.Rows(newRowIdx).Cells(dgFileName).ToolTipText = tpStr
        End While
        datafileToRead.Close()
        renumberRows(MyDataGrid)
    End Function

End Class
End Namespace
