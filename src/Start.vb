''' <summary>
''' Start of the program: shows the Roadfile dialog and then the Mapfile dialog, each filled with
''' its current entry from n-Median.ini in the program folder.
''' </summary>
Public Module Start

    Sub Main()
        Dim Road As New Roadfile
        Road.TextBox1.Text = Read_ini("[Roadfile]", "Roadfile=")
        Road.ShowDialog()

        Dim Map As New Mapfile
        Map.TextBox1.Text = Read_ini("[Mapfile]", "Mapfile=")
        Map.ShowDialog()

    End Sub

    ''' <summary>
    ''' Returns the record after Header less Prefix. A bare name is joined to the program folder
    ''' with "\", so that the dialog's scan finds the folder; a path is returned as it stands.
    ''' </summary>
    Function Read_ini(ByVal Header As String, ByVal Prefix As String) As String
        Dim Satz As String

        FileOpen(2, Application.StartupPath & "\n-Median.ini", OpenMode.Input)
        Do Until Satz = Header Or EOF(2) = True
            Satz = LineInput(2)
        Loop
        Satz = LineInput(2)
        FileClose(2)        'Vor dem Dialog schließen: die Dialoge benutzen die Files 1 und 2

        Satz = Mid(Satz, Len(Prefix) + 1)
        If InStr(Satz, "\") = 0 And InStr(Satz, "/") = 0 Then
            Satz = Application.StartupPath & "\" & Satz
        End If
        Return Satz

    End Function

End Module
