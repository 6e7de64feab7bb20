''' <summary>
''' The supplier defined on this machine in the program's settings (Supplier\Name, machine-wide
''' first, then the user's), shown on the splash screen.
''' </summary>
Public Class SupplierInfo
    Public Name As String

    Public Sub New()
        Name = CStr(GetSetting("Supplier", "Name", CStr(GetSetting("Supplier", "Name", "", HKLM)), HKCU))
    End Sub

    Public ReadOnly Property Visible() As Boolean
        Get
            Return Name <> ""
        End Get
    End Property
End Class
