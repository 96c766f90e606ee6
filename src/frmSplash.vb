''' <summary>
''' Shows a splash screen naming the executing assembly, waits through a long busy loop while
''' pumping messages, then closes and shows LoginForm's default instance; a key press ends the wait
''' early. Instance creates a new form whenever none is stored or the stored one has been disposed.
''' </summary>
Friend Class frmSplash

    Private Shared vb6FormInstance As frmSplash
    Private Shared m_InitializingDefaultInstance As Boolean
	'Creates the form's default instance
	Public Shared Property Instance() As frmSplash
		Get
			If vb6FormInstance Is Nothing OrElse vb6FormInstance.IsDisposed Then
				m_InitializingDefaultInstance = True
				vb6FormInstance = New frmSplash
				m_InitializingDefaultInstance = False
			End If
			Instance = vb6FormInstance
		End Get
		Set(ByVal Value As frmSplash)
			vb6FormInstance = Value
		End Set
	End Property
	
	Private Sub Form_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		'unload the splash screen
		Me.Close()
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ProductNameLabel.Text = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name
        Me.Show()
        Dim i, j As Object
        For i = 1 To 900000
            For j = 1 To 90
            Next
            System.Windows.Forms.Application.DoEvents()
            ' DoEvents lets the KeyPress handler run during the loop; once that handler has closed
            ' the form, this check ends the wait.
            If Me.IsDisposed Then Exit For
        Next

        Me.Close()
        ' Reached both after the full wait and after an early key-press exit.
        LoginForm.DefaultInstance.Show()
	End Sub

	Private Sub CloseSplash()
		Me.Close()
		LoginForm.DefaultInstance.Show()
	End Sub
End Class
