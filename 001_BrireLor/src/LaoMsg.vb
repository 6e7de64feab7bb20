''' <summary>
''' A message box whose text is shown in a Lao font: OK, or Yes and No.
''' </summary>
Public Class LaoMsg

    Public Sub New(ByVal sText As String, ByVal Centred As Boolean, ByVal YesNo As Boolean)
        MyBase.New()
        InitializeComponent()
        lbText.Text = sText
        lbText.Font = New Font(TextFont(), 14)
        If Centred Then lbText.TextAlign = ContentAlignment.MiddleCenter Else lbText.TextAlign = ContentAlignment.MiddleLeft
        If YesNo Then
            Controls.Remove(btnOK)
            AcceptButton = btnYes : CancelButton = btnNo
        Else
            Controls.Remove(btnYes) : Controls.Remove(btnNo)
            AcceptButton = btnOK : CancelButton = btnOK
        End If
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
