''' <summary>
''' Dialog for the Mapfile entry of n-Median.ini. It rewrites the file through the temporary
''' n-Median2.ini, just as Roadfile does for its own entry.
''' </summary>
Public Class Mapfile

    ''' <summary>
    ''' Saving happens before closing, so the ini is already rewritten when the form disappears.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Save_ini()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Keeps every record except the one right after [Mapfile], which it replaces with a Mapfile=
    ''' line built from TextBox1.
    ''' </summary>
    Sub Save_ini()

        Dim oFSO As Object
        Dim path1 As String
        Dim path2 As String
        Dim Satz As String
        Dim StrLen As Integer

        oFSO = CreateObject("Scripting.FileSystemObject")   'Variable oFSO wird als echtes Objekt erzeugt.

        ' File numbers 2 (source) and 1 (copy) are shared with Roadfile.Save_ini and are released
        ' by the FileClose calls below.
        Try
            FileOpen(2, Application.StartupPath & "\n-Median.ini", OpenMode.Input)
            FileOpen(1, Application.StartupPath & "\n-Median2.ini", OpenMode.Output)

            ' Each record is copied before the check, so the [Mapfile] header itself stays in the
            ' output.
            Do Until Satz = "[Mapfile]" Or EOF(2) = True
                Satz = LineInput(2)
                Print(1, Satz & vbCr)
            Loop

            ' Scans back for the last backslash or slash. For "D:\maps\city.map" it stops at 8, giving
            ' path1 "D:\maps" and path2 "city.map". A text without either stops it at 0, with path1 "".
            StrLen = Len(TextBox1.Text)
            Do While StrLen > 0 AndAlso Mid(TextBox1.Text, StrLen, 1) <> "\" AndAlso Mid(TextBox1.Text, StrLen, 1) <> "/"
                StrLen = StrLen - 1
            Loop
            path1 = Microsoft.VisualBasic.Left(TextBox1.Text, Math.Max(StrLen - 1, 0))                      'Pfad bis zum "\" oder "/"
            path2 = Microsoft.VisualBasic.Right(TextBox1.Text, Len(TextBox1.Text) - StrLen)   'Mapname ohne Pfad

            ' A full path is kept unless its folder matches Application.StartupPath character for
            ' character.
            If path1 <> Application.StartupPath Then                'Falls File nicht im gleichen Verzeichnis wie Exe liegt, Pfad + Filename abspeichern
                Print(1, "Mapfile=" & TextBox1.Text & vbCr)
            Else
                Print(1, "Mapfile=" & path2 & vbCr)                 'Nur Filename abspeichern
            End If

            ' Discards the record that held the previous map entry.
            Satz = LineInput(2)  'Original-Line wegspeichern: ""

            ' Copies the remaining records to the end of the source.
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

        ' Delete comes before MoveFile because the FileSystemObject's MoveFile refuses an existing
        ' destination.
        oFSO.DeleteFile(Application.StartupPath & "\n-Median.ini")             'File n-Median2.ini in n-Median.ini umbenennen
        oFSO.movefile(Application.StartupPath + "\n-Median2.ini", Application.StartupPath & "\n-Median.ini")

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Sets the dialog's start folder from the text. Only an OK result replaces the text with the
    ''' chosen full path.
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
