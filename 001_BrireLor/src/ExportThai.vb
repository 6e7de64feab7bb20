Imports System.Data.OleDb

''' <summary>
''' Export choices for the Thai-Lao word list: all entries or one Source category, and whether to
''' remove the exported entries afterwards.
''' </summary>
Public Class ExportThai

    Public Sub New(ByVal dbConnection As OleDbConnection)
        MyBase.New()
        InitializeComponent()
        Dim Lists As New List(Of String) From {"All"}
        Dim dbCommand As New OleDbCommand("SELECT DISTINCT Source FROM tlWordList ORDER BY Source", dbConnection)
        Dim dbReader As OleDbDataReader = dbCommand.ExecuteReader
        While dbReader.Read
            If Not dbReader.IsDBNull(0) AndAlso dbReader.GetString(0) <> "" Then Lists.Add(dbReader.GetString(0))
        End While
        dbReader.Close()
        cbLists.DataSource = Lists
    End Sub

End Class
