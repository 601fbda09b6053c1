Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO

Public Class ListViewNF
    Inherits System.Windows.Forms.ListView

    Public Sub New()
        ' Painting goes through an off-screen buffer, which stops the list flickering while rows
        ' are added.
        Me.DoubleBuffered() = True

        'This call is required by the component designer.
        InitializeComponent()
    End Sub


#Region "Methods to render CSV files"
    ''' <summary>
    ''' Returns False after showing any error in a message box; the file may then be partly written.
    ''' </summary>
    Public Function ToCSVFile(ByVal filePath As String, ByVal includeHeader As Boolean, ByVal append As Boolean) As Boolean
        Dim sb As StringBuilder = New StringBuilder()
        Dim line As String = String.Empty
        Dim bSuccess As Boolean = False
        '-- check if file exists ...
        Dim bExists As Boolean = System.IO.File.Exists(filePath)

        Try
            With Me
                ' The header goes in only when the file will start fresh, so appending to an
                ' existing file never repeats it.
                If ((Not append Or Not bExists) And includeHeader) Then
                    '-- we need to create a new file and add a header
                    For i As Integer = 0 To (.Columns.Count - 1)
                        line = line + String.Format("{0},", .Columns(i).Text)
                    Next
                    sb.AppendLine(line.Substring(0, (line.Length - 1)))
                End If

                '-- append data lines
                For Each lvItem As ListViewItem In .Items
                    line = String.Empty
                    For Each subItem As ListViewItem.ListViewSubItem In lvItem.SubItems
                        line = line + String.Format("{0},", subItem.Text)
                    Next
                    ' Every item has at least one subitem, its own text, so the trailing comma is
                    ' always there to drop.
                    sb.AppendLine(line.Substring(0, (line.Length - 1)))
                Next

                '-- create a writer and open the file; it is disposed also when a write fails
                Using fs As StreamWriter = New StreamWriter(filePath, append)
                    ' Trim removes the newline left by the last AppendLine, and WriteLine puts one
                    ' back; "a,b\r\nc,d\r\n" ends as "a,b\r\nc,d" plus one newline.
                    fs.WriteLine(sb.ToString.Trim)
                    fs.Flush()
                End Using
            End With

            '-- return value ...
            bSuccess = True

        Catch ex As Exception
            '-- inform user of error ...
            MessageBox.Show(ex.Message, "Saving ListView To File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        '-- return the harvest ...
        Return bSuccess
    End Function

#End Region


End Class
