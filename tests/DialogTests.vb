' The dialogs share VB file numbers 1 and 2 and the one n-Median.ini, so no two tests may run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests of the start and of the dialogs' OK and Abbrechen jobs, on an n-Median.ini that each test
''' writes into Application.StartupPath (the test host's folder) and removes afterwards.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' Application.StartupPath is the folder from which Start.Read_ini opens n-Median.ini, so the
    ''' file these tests write is the one the dialogs read.
    ''' </summary>
    Private ReadOnly Folder As String = Application.StartupPath
    Private ReadOnly Ini As String = Path.Combine(Folder, "n-Median.ini")

    ''' <summary>
    ''' Ends every record with vbCrLf, so LineInput can read each one as a line; WriteAllText
    ''' replaces any file left by an earlier step.
    ''' </summary>
    Private Sub Write_ini(ParamArray Records() As String)
        File.WriteAllText(Ini, String.Join(vbCrLf, Records) & vbCrLf)
    End Sub

    ''' <summary>
    ''' Splitting on both CR and LF and dropping the empty entries makes a file with vbCr alone
    ''' between records compare the same as one written with vbCrLf.
    ''' </summary>
    Private Function Records() As String()
        Return File.ReadAllText(Ini).Split(New Char() {ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' Dialog is typed Object, so both calls bind late and one helper serves Roadfile and Mapfile;
    ''' Save_ini runs without the dialog ever being shown.
    ''' </summary>
    Private Sub Save(Dialog As Object, Text As String)
        Dialog.Controls("TextBox1").Text = Text
        Dialog.Save_ini()
    End Sub

    ''' <summary>
    ''' xUnit disposes each test's instance after the test, so every test starts without the ini and
    ''' without a leftover n-Median2.ini; File.Delete does nothing when a file is absent.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Ini)
        File.Delete(Path.Combine(Folder, "n-Median2.ini"))
    End Sub

    <Fact>
    Public Sub Start_fill_then_OK_keeps_each_entry()
        ' Read_ini turns roads.txt into Folder & "\roads.txt", yet the save must store the bare
        ' name again, while the Mapfile path, comma and space included, comes back unchanged.
        Write_ini("[Roadfile]", "Roadfile=roads.txt", "[Mapfile]", "Mapfile=D:\maps\Weg, alt.map")

        Save(New Roadfile, Start.Read_ini("[Roadfile]", "Roadfile="))
        Save(New Mapfile, Start.Read_ini("[Mapfile]", "Mapfile="))

        Assert.Equal({"[Roadfile]", "Roadfile=roads.txt", "[Mapfile]", "Mapfile=D:\maps\Weg, alt.map"}, Records())
    End Sub

    <Fact>
    Public Sub Roadfile_OK_replaces_only_its_entry()
        Write_ini("[Mapfile]", "Mapfile=city.map", "[Roadfile]", "Roadfile=roads.txt", "[Other]", "Name=""Weg, alt"",2")

        ' A path inside the program folder is stored as the bare name strassen.txt; the records of
        ' other sections, with their quoted comma, stay as they were.
        Save(New Roadfile, Folder & "\strassen.txt")
        Assert.Equal({"[Mapfile]", "Mapfile=city.map", "[Roadfile]", "Roadfile=strassen.txt", "[Other]", "Name=""Weg, alt"",2"}, Records())

        ' The second save reads the file that the first one wrote with vbCr alone between records.
        Save(New Roadfile, "D:\daten\strassen.txt")
        Assert.Equal({"[Mapfile]", "Mapfile=city.map", "[Roadfile]", "Roadfile=D:\daten\strassen.txt", "[Other]", "Name=""Weg, alt"",2"}, Records())
        Assert.False(File.Exists(Path.Combine(Folder, "n-Median2.ini")))
    End Sub

    <Fact>
    Public Sub Mapfile_OK_replaces_only_its_entry()
        Write_ini("[Roadfile]", "Roadfile=roads.txt", "[Mapfile]", "Mapfile=city.map", "[Other]", "Name=""Weg, alt"",2")

        Save(New Mapfile, "D:\maps\karte.map")

        Assert.Equal({"[Roadfile]", "Roadfile=roads.txt", "[Mapfile]", "Mapfile=D:\maps\karte.map", "[Other]", "Name=""Weg, alt"",2"}, Records())
        Assert.False(File.Exists(Path.Combine(Folder, "n-Median2.ini")))
    End Sub

    <Fact>
    Public Sub OK_splits_forward_slash_paths()
        Write_ini("[Roadfile]", "Roadfile=roads.txt", "[Mapfile]", "Mapfile=city.map")

        ' The forward-slash path inside the program folder is cut to its name; the one elsewhere
        ' is kept whole.
        Save(New Roadfile, Folder & "/other.txt")
        Save(New Mapfile, "/daten/karten/other.map")

        Assert.Equal({"[Roadfile]", "Roadfile=other.txt", "[Mapfile]", "Mapfile=/daten/karten/other.map"}, Records())
    End Sub

    <Fact>
    Public Sub OK_stores_a_name_without_a_folder_as_typed()
        Write_ini("[Roadfile]", "Roadfile=roads.txt", "[Mapfile]", "Mapfile=city.map")

        Save(New Roadfile, "strassen.txt")
        Save(New Mapfile, "karte.map")

        Assert.Equal({"[Roadfile]", "Roadfile=strassen.txt", "[Mapfile]", "Mapfile=karte.map"}, Records())
    End Sub

    <Fact>
    Public Sub A_failed_OK_leaves_the_files_free_for_the_next()
        ' The same instance is saved twice, so the second save only succeeds if the failed one
        ' left file numbers 1 and 2 closed.
        For Each Dialog As Object In New Object() {New Roadfile, New Mapfile}
            ' Without its header the dialog reads past the end of the file.
            Write_ini("[Other]", "Key=1")
            Assert.ThrowsAny(Of Exception)(Sub() Save(Dialog, "D:\daten\a.txt"))

            Write_ini("[Roadfile]", "Roadfile=roads.txt", "[Mapfile]", "Mapfile=city.map")
            Save(Dialog, "D:\daten\b.txt")
            Assert.Contains("=D:\daten\b.txt", File.ReadAllText(Ini))
        Next
    End Sub

    <Fact>
    Public Sub Browse_opens_on_a_name_without_a_folder()
        ' The file dialog is modal: a timer in its loop closes it, which cancels it.
        Dim Timer As New Timer With {.Interval = 200}
        ' Exit For is needed because closing a form changes Application.OpenForms while it is
        ' being enumerated.
        AddHandler Timer.Tick, Sub()
                                   For Each Open As Form In Application.OpenForms
                                       If Not TypeOf Open Is Roadfile And Not TypeOf Open Is Mapfile Then Open.Close() : Exit For
                                   Next
                               End Sub
        Timer.Start()

        For Each Dialog As Form In New Form() {New Roadfile, New Mapfile}
            Dialog.Show()
            Dialog.Controls("TextBox1").Text = "strassen.txt"
            CType(Dialog.Controls("Button3"), Button).PerformClick()
            ' The cancelled browse must leave the bare name in TextBox1 unchanged.
            Assert.Equal("strassen.txt", Dialog.Controls("TextBox1").Text)
            Dialog.Close()
        Next
        ' Disposing the timer stops its ticks, so it cannot close forms after this test.
        Timer.Dispose()
    End Sub

    <Fact>
    Public Sub Abbrechen_closes_without_writing()
        Write_ini("[Roadfile]", "Roadfile=roads.txt", "[Mapfile]", "Mapfile=city.map")

        For Each Dialog As Form In New Form() {New Roadfile, New Mapfile}
            Dialog.Show()
            Dialog.Controls("TextBox1").Text = "D:\daten\anders.txt"
            CType(Dialog.Controls("Button2"), Button).PerformClick()
            Assert.False(Dialog.Visible)
        Next

        ' Neither Abbrechen wrote anything, so the records are still the ones written at the
        ' start.
        Assert.Equal({"[Roadfile]", "Roadfile=roads.txt", "[Mapfile]", "Mapfile=city.map"}, Records())
    End Sub

End Class
