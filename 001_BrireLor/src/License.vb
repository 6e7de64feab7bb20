Friend Class License

    '******************************************
    '*** Calculates maximum license numbers ***
    '******************************************
    '
    Friend Const VERSION8_MINLICENCE = 13000 'First number after incompatible to version 7
    '
    '**************************************
    '*** License options ***
    '**************************************
    'License option bits are those which represent in bit-wise AND with the License options:
    Friend Const SITE_LICENSE = 32 'Site license
    '
    '*** Beta Releases ***
    Friend Const VERSION8_LICENSE = 4 'Beta version
    '*** Final Release ***
    Friend Const GOLD_EDITION = 3 'Gold version: full features

    Friend Const MAX_SEAT = 1023 'Maximum seat
    Private Const TRIAL_PERIOD As Integer = 31 'License days for software starting trial period


    Private Shared p_Number As Integer = 0
    Private Shared p_Seat As Integer = 0
    Private Shared p_Options As Integer = 0
    Private Shared p_DaysLeft As Integer = 0
    Private Shared p_User As String = ""

    Friend Shared ReadOnly Property Number() As Integer
        Get
            Return p_Number
        End Get
    End Property

    Friend Shared ReadOnly Property Seat() As Integer
        Get
            Return p_Seat
        End Get
    End Property

    Friend Shared ReadOnly Property Options() As Integer
        Get
            Return p_Options
        End Get
    End Property

    Friend Shared ReadOnly Property DaysLeft() As Integer
        Get
            Return p_DaysLeft
        End Get
    End Property

    Friend Shared Property User() As String
        Get
            Return p_User
        End Get
        Set(ByVal Value As String)
            p_User = Value
        End Set
    End Property

    Friend Shared ReadOnly Property Valid() As Boolean
        Get
            Valid = p_Number > 0
        End Get
    End Property

    Friend Shared ReadOnly Property Invalid() As Boolean 'maybe should be called "licence recognized"
        Get
            Invalid = p_Number <= 0
        End Get
    End Property

    Friend Shared ReadOnly Property Expired() As Boolean
        Get
            Expired = p_Number = 0 And p_Seat = MAX_SEAT 'Expired full license
        End Get
    End Property

    Friend Shared ReadOnly Property Trial() As Boolean
        Get
            Trial = p_Number < TRIAL_PERIOD And p_Number > 0 And p_Seat = MAX_SEAT
        End Get
    End Property

    Friend Shared ReadOnly Property Gold() As Boolean
        Get
            Gold = (p_Options And GOLD_EDITION) <> 0
        End Get
    End Property

    Friend Shared ReadOnly Property Site() As Boolean
        Get
            Site = (p_Options And SITE_LICENSE) <> 0
        End Get
    End Property

    '*************************
    '*** License validator ***
    '*************************
    'Converts a key into days left, returns the number of days left,
    ' and sets the Number, Options and Seat properties
    Friend Shared Function FromKey(ByVal pKey As String) As Integer
        Dim nNumber, nOptions, nSeat As Integer
        FromKey = LicenseFromKey(pKey, nNumber, nOptions, nSeat)
        p_Number = nNumber
        p_Options = nOptions
        p_Seat = nSeat
        If nSeat = MAX_SEAT Then p_DaysLeft = FromKey
    End Function

End Class
