''' <summary>
''' Class to store metadata for individual dictionary entries
''' </summary>
Public Class LaoDictionaryEntry
    Implements System.Collections.IComparer

#Region "Variables"


    ' _________________________________
    '|                                 |
    '|  Variables                      | 
    '|_________________________________|
    Public LaoWord As String
    Public LaoSplit As String
    ''' <summary>
    ''' Sort key read by Compare; it is an empty string when an entry is built from a word alone.
    ''' </summary>
    Public LaoKey As String
    Public Custom As Boolean

#End Region

#Region "Constructors"
    Public Overrides Function ToString() As String
        Return LaoWord
    End Function

    ' _________________________________
    '|                                 |
    '|  Constructors                   |
    '|_________________________________|
    Public Sub New(w As String, Optional s As String = "", Optional k As String = "", Optional q As Boolean = False)
        LaoWord = w
        LaoSplit = s
        LaoKey = k
        Custom = q
    End Sub

    ''' <summary>
    ''' Leaves every field at its default: the strings are Nothing and Custom is False.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region "Comparer"
    ''' <summary>
    ''' Orders entries by LaoKey alone, so two entries with different words but equal keys compare
    ''' as 0. An argument that is not a LaoDictionaryEntry makes CType throw.
    ''' </summary>
    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim aX As LaoDictionaryEntry = CType(x, LaoDictionaryEntry)
        Dim aY As LaoDictionaryEntry = CType(y, LaoDictionaryEntry)
        ' These string operators follow the Option Compare setting, and a Nothing key compares
        ' like an empty string.
        If aX.LaoKey < aY.LaoKey Then Return -1
        If aX.LaoKey > aY.LaoKey Then Return 1
        Return 0
    End Function
#End Region
End Class
