''' <summary>
''' A message box whose text is shown in a Lao font: OK, or Yes and No.
''' </summary>
Public Class LaoMsg
    Inherits System.Windows.Forms.Form

    Protected lbText As Label

    Public Sub New(ByVal sText As String, ByVal Centred As Boolean, ByVal YesNo As Boolean)
        MyBase.New()
        lbText = New Label With {.Text = sText, .Font = New Font(TextFont(), 14), .AutoSize = False, .Bounds = New Rectangle(12, 12, 376, 90)}
        If Centred Then lbText.TextAlign = ContentAlignment.MiddleCenter Else lbText.TextAlign = ContentAlignment.MiddleLeft
        Controls.Add(lbText)
        If YesNo Then
            Dim btnYes As New Button With {.Text = "Yes", .DialogResult = DialogResult.Yes, .Bounds = New Rectangle(115, 110, 80, 25)}
            Dim btnNo As New Button With {.Text = "No", .DialogResult = DialogResult.No, .Bounds = New Rectangle(205, 110, 80, 25)}
            Controls.AddRange(New Control() {btnYes, btnNo})
            AcceptButton = btnYes : CancelButton = btnNo
        Else
            Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Bounds = New Rectangle(160, 110, 80, 25)}
            Controls.Add(btnOK)
            AcceptButton = btnOK : CancelButton = btnOK
        End If
        ClientSize = New Size(400, 145)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False : MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        Text = MYCAPTION
    End Sub

    Protected Overridable Function TextFont() As String
        If Options Is Nothing Then Return "Saysettha OT"
        Return Options.UnicodeDefault
    End Function

End Class

''' <summary>
''' The same message box with its text in a Thai font.
''' </summary>
Public Class ThaiMsg
    Inherits LaoMsg

    Public Sub New(ByVal sText As String, ByVal Centred As Boolean, ByVal YesNo As Boolean)
        MyBase.New(sText, Centred, YesNo)
    End Sub

    Protected Overrides Function TextFont() As String
        Return "Tahoma"
    End Function

End Class
