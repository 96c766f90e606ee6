Imports ALNENOR

''' <summary>Data files for the tests: copies of the blank data file that ships with the program.</summary>
Friend Module DataFiles

    ''' <summary>The blank data file beside the program, in the folder its open dialog starts in.</summary>
    Public ReadOnly Property Shipped As String =
        IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Örnek Veri Dosyaları", "Boş Veri Dosyası.hkk")

    ''' <summary>A fresh copy of the blank data file, for a test that writes to it.</summary>
    Public Function BlankCopy() As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "alnenor-" & Guid.NewGuid().ToString("N") & ".hkk")
        IO.File.Copy(Shipped, path)
        Return path
    End Function

    ''' <summary>Shows the main window (behind the sign-in) with a fresh copy of the blank data file open.</summary>
    Public Function OpenBlankCopy() As TimetableForm
        Dim main = TimetableForm.Instance
        main.Show()
        main.LoadDataFile(BlankCopy(), False, True)
        Return main
    End Function
End Module
