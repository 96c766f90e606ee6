''' <summary>Finds a control's page on the main window and presses a button there, as the user does.</summary>
Friend Module Pages

    Public Function PageOf(control As Control) As TabPage
        Do Until control Is Nothing OrElse TypeOf control Is TabPage
            control = control.Parent
        Loop
        Return CType(control, TabPage)
    End Function

    ''' <summary>Shows the button's page, then clicks the button.</summary>
    Public Sub Click(main As TimetableForm, button As Control)
        main.MainTabs.SelectedTab = PageOf(button)
        CType(button, IButtonControl).PerformClick()
    End Sub
End Module
