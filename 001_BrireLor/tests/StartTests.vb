Imports System.Reflection

''' <summary>
''' The start's Office add-in step: EnableAddIns finds the installed add-in files through Excel and
''' PowerPoint.
''' </summary>
<Collection("BrireLor")>
Public Class StartTests

    <Fact>
    Public Sub AddInStepRunsThroughOffice()
        Dim init As Type = GetType(Settings).Assembly.GetType("BrireLor.Initialization")
        Dim enable As MethodInfo = init.GetMethod("EnableAddIns", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "AddIns")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Assert.False(CBool(enable.Invoke(Nothing, New Object() {"Excel", "BrireLor.xla", "BrireLorMenu.xlam"})))
        IO.Directory.CreateDirectory(folder)
        For Each f As String In {"BrireLor.xla", "BrireLorMenu.xlam"}
            IO.File.WriteAllText(IO.Path.Combine(folder, f), f)
        Next
        ' Both Excel add-ins are needed.
        Assert.False(CBool(enable.Invoke(Nothing, New Object() {"Excel", "BrireLor.xla", "BrireLorMenu.xla"})))
        Assert.True(CBool(enable.Invoke(Nothing, New Object() {"Excel", "BrireLor.xla", "BrireLorMenu.xlam"})))
        ' PowerPoint adds an add-in file that it does not list yet.
        Assert.False(CBool(enable.Invoke(Nothing, New Object() {"PowerPoint", "BrireLor.ppa", ""})))
        IO.File.WriteAllText(IO.Path.Combine(folder, "BrireLor.ppa"), "ppa")
        Assert.True(CBool(enable.Invoke(Nothing, New Object() {"PowerPoint", "BrireLor.ppa", ""})))
    End Sub

End Class
