' A stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 control arrays and the Support
' module), which can't be had here. It has only the members ALNENOR calls.
Option Strict On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' A set of controls of one type, each known by a Short index. The array hooks the events of
    ''' every member and raises them again with the member control as sender, so one handler
    ''' serves all members and finds which one fired with GetIndex(sender).
    ''' </summary>
    Public MustInherit Class ControlArrayBase(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly members As New Dictionary(Of Short, T)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Dim member As T = Nothing
                If Not members.TryGetValue(Index, member) Then
                    Throw New IndexOutOfRangeException("Control array element " & Index & " doesn't exist.")
                End If
                Return member
            End Get
        End Property

        Public Function GetIndex(ByVal o As Object) As Short
            For Each pair As KeyValuePair(Of Short, T) In members
                If pair.Value Is o Then Return pair.Key
            Next
            Throw New ArgumentException("The control is not a member of this control array.")
        End Function

        ''' <summary>Puts the control into the array at Index (moving it if it was already in).</summary>
        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            If o Is Nothing Then Throw New ArgumentNullException("o")
            Dim oldKey As Short = -1
            Dim found As Boolean = False
            For Each pair As KeyValuePair(Of Short, T) In members
                If pair.Value Is o Then oldKey = pair.Key : found = True
            Next
            If found Then
                members.Remove(oldKey)
                Unhook(o)
            End If
            Dim previous As T = Nothing
            If members.TryGetValue(Index, previous) Then Unhook(previous)
            members(Index) = o
            Hook(o)
        End Sub

        ''' <summary>Attaches the array's handlers to a member; arrays without events leave it empty.</summary>
        Protected Overridable Sub Hook(ByVal member As T)
        End Sub

        Protected Overridable Sub Unhook(ByVal member As T)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class ButtonArray
        Inherits ControlArrayBase(Of Button)

        Public Event Click As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Protected Overrides Sub Hook(ByVal member As Button)
            AddHandler member.Click, AddressOf MemberClick
        End Sub

        Protected Overrides Sub Unhook(ByVal member As Button)
            RemoveHandler member.Click, AddressOf MemberClick
        End Sub

        Private Sub MemberClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub

    End Class

    Public Class ComboBoxArray
        Inherits ControlArrayBase(Of ComboBox)

        Public Event TextChanged As EventHandler
        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Protected Overrides Sub Hook(ByVal member As ComboBox)
            AddHandler member.TextChanged, AddressOf MemberTextChanged
            AddHandler member.SelectedIndexChanged, AddressOf MemberSelectedIndexChanged
        End Sub

        Protected Overrides Sub Unhook(ByVal member As ComboBox)
            RemoveHandler member.TextChanged, AddressOf MemberTextChanged
            RemoveHandler member.SelectedIndexChanged, AddressOf MemberSelectedIndexChanged
        End Sub

        Private Sub MemberTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent TextChanged(sender, e)
        End Sub

        Private Sub MemberSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectedIndexChanged(sender, e)
        End Sub

    End Class

    Public Class LabelArray
        Inherits ControlArrayBase(Of Label)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

    End Class

    Public Class GroupBoxArray
        Inherits ControlArrayBase(Of GroupBox)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

    End Class

    Public Class CheckBoxArray
        Inherits ControlArrayBase(Of CheckBox)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

    End Class

    Public Enum FormShowConstants
        Modeless = 0
        Modal = 1
    End Enum

    ''' <summary>
    ''' VB6 measured in twips: 1440 to the inch, so 15 to the pixel on a 96 dpi screen.
    ''' </summary>
    Public Module Support

        Private screenDpiX As Single
        Private screenDpiY As Single

        Private Sub ReadScreenDpi()
            If screenDpiX > 0 Then Return
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    screenDpiX = g.DpiX
                    screenDpiY = g.DpiY
                End Using
            Catch ex As Exception
                ' No screen to ask: use the usual 96 dpi.
            End Try
            If screenDpiX <= 0 OrElse screenDpiY <= 0 Then
                screenDpiX = 96
                screenDpiY = 96
            End If
        End Sub

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            ReadScreenDpi()
            Return X * screenDpiX / 1440.0
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            ReadScreenDpi()
            Return Y * screenDpiY / 1440.0
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            ReadScreenDpi()
            Return X * 1440.0 / screenDpiX
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            ReadScreenDpi()
            Return Y * 1440.0 / screenDpiY
        End Function

        ''' <summary>The same font at another size in points.</summary>
        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal NewSize As Single) As Font
            Return New Font(CurrentFont.FontFamily, NewSize, CurrentFont.Style, GraphicsUnit.Point, CurrentFont.GdiCharSet)
        End Function

        ''' <summary>The text shown for item Index of the list; an index outside the list gives "".</summary>
        Public Function GetItemString(ByVal Combo As ComboBox, ByVal Index As Integer) As String
            If Index < 0 OrElse Index >= Combo.Items.Count Then Return ""
            Return Combo.GetItemText(Combo.Items(Index))
        End Function

        ''' <summary>Modal 1 shows the form as a dialog and returns when it closes; 0 shows it and returns.</summary>
        Public Sub ShowForm(ByVal FormToShow As Form, Optional ByVal Modal As Integer = 0, Optional ByVal Owner As Form = Nothing)
            If Modal = FormShowConstants.Modal Then
                FormToShow.ShowDialog(Owner)
            Else
                FormToShow.Show(Owner)
            End If
        End Sub

    End Module

End Namespace
