Partial Module ScheduleData

    ''' <summary>
    ''' Sets what the main window reads before and after a data file is opened, and what no data
    ''' file holds: the week of five days of ten periods (50 cells, FindGroupIndex and ToColumn), the
    ''' message texts, the search rows of the distribution, and the four grade entries per school
    ''' level that LoadDataFile fills. The main window calls this once, in its constructor.
    ''' </summary>
    Public Sub InitializeTables()
        Week.Kind = 5
        Week.Names = New String() {"Pazartesi", "Salı", "Çarşamba", "Perşembe", "Cuma"}
        Week.Codes = New Byte() {10, 10, 10, 10, 10}
        Week.Count = 50
        MessageTexts(0) = "Açık veri dosyası bulunmamaktadır. Lütfen önce bir veri dosyası açınız."
        MessageTexts(2) = "Görüş ve Öneri"
        MessageTexts(3) = "Dağıtılmış bir ders programı bulunmaktadır. Devam ederseniz dağıtılan program silinecektir."
        MessageTexts(4) = "Ders dağıtımı sürerken bu işlem yapılamaz. Lütfen önce dağıtımı durdurunuz."
        MessageTexts(6) = "Seçilmedi"
        For index As Short = 0 To 1120
            ClassRows(index).Initialize()
        Next
        Plan.Rows = 4
        ReDim Plan.Grades(3)
    End Sub

End Module
