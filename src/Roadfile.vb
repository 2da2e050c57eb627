''' <summary>
''' Dialog that edits the Roadfile entry of n-Median.ini in the program folder by writing a changed
''' copy to n-Median2.ini and then swapping that copy in.
''' </summary>
Public Class Roadfile

    ''' <summary>
    ''' Copies everything up to and including the [Roadfile] header, writes a new Roadfile= line,
    ''' skips the old one, then copies the rest unchanged.
    ''' </summary>
    Sub Save_ini()

        Dim oFSO As Object
        Dim path1 As String
        Dim path2 As String
        Dim Satz As String
        Dim StrLen As Integer

        oFSO = CreateObject("Scripting.FileSystemObject")   'Variable oFSO wird als echtes Objekt erzeugt.

        ' File 2 is the original and file 1 the new copy. Mapfile.Save_ini uses the same numbers,
        ' so both must be closed before it runs.
        Try
            FileOpen(2, Application.StartupPath & "\n-Median.ini", OpenMode.Input)
            FileOpen(1, Application.StartupPath & "\n-Median2.ini", OpenMode.Output)

            ' The header is printed before the test, so it stays in the copy. Satz starts as Nothing,
            ' which never equals the header, so at least one record is read.
            Do Until Satz = "[Roadfile]" Or EOF(2) = True
                Satz = LineInput(2)
                ' Print adds no line end, so vbCr is the only separator written.
                Print(1, Satz & vbCr)
            Loop

            ' Walks back to the last backslash or slash. For "C:\prog\roads.txt" the scan stops at 8,
            ' so path1 is "C:\prog" and path2 is "roads.txt". Without either it stops at 0, so path1
            ' is "" and the whole text is written.
            StrLen = Len(TextBox1.Text)
            Do While StrLen > 0 AndAlso Mid(TextBox1.Text, StrLen, 1) <> "\" AndAlso Mid(TextBox1.Text, StrLen, 1) <> "/"
                StrLen = StrLen - 1
            Loop
            path1 = Microsoft.VisualBasic.Left(TextBox1.Text, Math.Max(StrLen - 1, 0))                 'Pfad bis zum "\" oder "/"
            path2 = Microsoft.VisualBasic.Right(TextBox1.Text, Len(TextBox1.Text) - StrLen)   'Roadname ohne Pfad

            ' The bare name is stored only when the folder equals the startup path exactly. Otherwise
            ' the whole text is written.
            If path1 <> Application.StartupPath Then                'Falls File nicht im gleichen Verzeichnis wie Exe liegt, Pfad + Filename abspeichern
                Print(1, "Roadfile=" & TextBox1.Text & vbCr)
            Else
                Print(1, "Roadfile=" & path2 & vbCr)                'Nur Filename abspeichern
            End If

            ' Reads past the old value under the header so it is replaced, not kept next to the new
            ' line.
            Satz = LineInput(2)      'Original-Line wegspeichern: ""

            Do Until EOF(2) = True
                Satz = LineInput(2)
                Print(1, Satz & vbCr)
            Loop
        Finally
            ' Both files are closed also when a read fails, so that the next save can open them;
            ' they must be closed before the delete and move act on them by name.
            FileClose(2)        'Beide Files schließen
            FileClose(1)
        End Try

        ' The original is removed first because the FileSystemObject's MoveFile fails if the
        ' target exists.
        oFSO.DeleteFile(Application.StartupPath & "\n-Median.ini")               'File n-Median2.ini in n-Median.ini umbenennen
        oFSO.movefile(Application.StartupPath + "\n-Median2.ini", Application.StartupPath & "\n-Median.ini")

    End Sub

    ''' <summary>
    ''' OK saves and closes. Button2 closes without writing anything.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Save_ini()
        Me.Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens the browser in the folder of the current text, found with the same backslash-or-slash
    ''' scan as Save_ini. Cancelling leaves the text unchanged.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim StrLen As Integer
        Dim path As String

        StrLen = Len(TextBox1.Text)
        Do While StrLen > 0 AndAlso Mid(TextBox1.Text, StrLen, 1) <> "\" AndAlso Mid(TextBox1.Text, StrLen, 1) <> "/"       'Maximale Länge des Pfades (only) bestimmen
            StrLen = StrLen - 1
        Loop
        path = Microsoft.VisualBasic.Left(TextBox1.Text, Math.Max(StrLen - 1, 0))                  'Pfad (only) bestimmen
        OpenFileDialog1.InitialDirectory = path                 'Pfad zu diesen Verzeichnis
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then      '"Datei-öffnen"-Dialog
            TextBox1.Text = OpenFileDialog1.FileName                'Filename übernehmen
        End If

    End Sub

End Class
