Imports System.Reflection

''' <summary>
''' Answers the modal dialogs the code under test opens, as a user would: types the file name into
''' a file dialog, then clicks the button with the given text. Records each dialog's caption.
''' </summary>
Friend Class DialogAnswer
    Implements IDisposable

    Private WithEvents Tick As New Timer With {.Interval = 150}
    Private ReadOnly Answers As Queue(Of String)
    Private ReadOnly FileName As String
    Public ReadOnly Captions As New List(Of String)
    ''' <summary>
    ''' Sets a dialog's fields before its button is clicked.
    ''' </summary>
    Public Prepare As Action(Of Form)

    Public Sub New(ByVal fileName As String, ByVal ParamArray answers() As String)
        Me.FileName = fileName
        Me.Answers = New Queue(Of String)(answers)
        Tick.Start()
    End Sub

    Private Sub Tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tick.Tick
        If Answers.Count = 0 Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Modal Then Continue For
            Dim button As Button = Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = Answers.Peek)
            If button Is Nothing Then Continue For
            Captions.Add(f.Text)
            If FileName IsNot Nothing Then
                Dim box As ComboBox = Find(Of ComboBox)(f, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                If box IsNot Nothing Then box.Text = FileName
            End If
            Answers.Dequeue()
            If Prepare IsNot Nothing Then Prepare(f)
            button.PerformClick()
            Return
        Next
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal match As Func(Of T, Boolean)) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso c.Visible AndAlso match(CType(c, T)) Then Return CType(c, T)
            Dim inner As T = Find(Of T)(c, match)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Dispose()
    End Sub

    ''' <summary>
    ''' Reads a private field of the program's forms.
    ''' </summary>
    Friend Shared Function Field(Of T)(ByVal target As Object, ByVal name As String) As T
        Return CType(target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target), T)
    End Function

    ''' <summary>
    ''' Calls a private method of the program, as its event wiring does.
    ''' </summary>
    Friend Shared Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Class
