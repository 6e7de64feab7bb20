' Stand-in for Microsoft Excel and PowerPoint, as the add-in step at BrireLor's start reaches them
' through CreateObject("Excel.Application") and CreateObject("PowerPoint.Application"). Office is
' a host program and is not rebuilt: these list the add-in files in ApplicationData's
' Microsoft\AddIns folder and keep their Installed/Loaded flags while the object lives.
Imports System.Runtime.InteropServices

Namespace Office

    Public Class AddIn
        Public Name As String
        Public FullName As String
        Public Installed As Boolean
        Public Loaded As Boolean
        Public AutoLoad As Boolean
    End Class

    Public Class AddIns
        Inherits List(Of AddIn)

        Private WithExtension As Boolean

        ''' <summary>
        ''' The add-in files of the given kinds; Excel names them with their extension, PowerPoint
        ''' without.
        ''' </summary>
        Friend Sub New(ByVal withExtension As Boolean, ByVal ParamArray extensions() As String)
            Me.WithExtension = withExtension
            Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "AddIns")
            If IO.Directory.Exists(folder) Then
                For Each file As String In IO.Directory.GetFiles(folder)
                    If extensions.Contains(IO.Path.GetExtension(file).ToLower) Then MyBase.Add(NewAddIn(file))
                Next
            End If
        End Sub

        Private Function NewAddIn(ByVal file As String) As AddIn
            Dim name As String = IO.Path.GetFileName(file)
            If Not WithExtension Then name = IO.Path.GetFileNameWithoutExtension(file)
            Return New AddIn With {.Name = name, .FullName = file}
        End Function

        ''' <summary>
        ''' PowerPoint's AddIns.Add: registers an existing add-in file.
        ''' </summary>
        Public Overloads Function Add(ByVal path As String) As AddIn
            path = path.Replace("\", "/")
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Add-in not found", path)
            Dim a As AddIn = NewAddIn(path)
            MyBase.Add(a)
            Return a
        End Function
    End Class

    <ProgId("Excel.Application")>
    Public Class ExcelApplication
        Public DisplayAlerts As Boolean = True
        Public ReadOnly AddIns As New AddIns(True, ".xla", ".xlam")

        Public Sub Quit()
        End Sub
    End Class

    <ProgId("PowerPoint.Application")>
    Public Class PowerPointApplication
        Public ReadOnly AddIns As New AddIns(False, ".ppa", ".ppam")

        Public Sub Quit()
        End Sub
    End Class

End Namespace
