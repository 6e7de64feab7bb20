Imports System.Reflection

''' <summary>
''' The start's Office add-in step: InstallAddIn (LaoKey8) copies the add-in files shipped beside
''' the program into the user's folder, and EnableAddIns finds them through Excel and PowerPoint.
''' </summary>
<Collection("BrireLor")>
Public Class StartTests

    <Fact>
    Public Sub AddInStepRunsThroughOffice()
        Dim init As Type = GetType(Settings).Assembly.GetType("BrireLor.Initialization")
        Dim install As MethodInfo = init.GetMethod("InstallAddIn", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim enable As MethodInfo = init.GetMethod("EnableAddIns", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim beside As String = IO.Path.GetDirectoryName(GetType(Settings).Assembly.Location)
        Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "AddIns")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Assert.False(CBool(enable.Invoke(Nothing, New Object() {"Excel", "BrireLor.xla", "BrireLorMenu.xlam"})))
        For Each f As String In {"BrireLor.xla", "BrireLorMenu.xlam", "BrireLor.ppa"}
            IO.File.WriteAllText(IO.Path.Combine(beside, f), f)
        Next
        Assert.True(CBool(install.Invoke(Nothing, New Object() {"xla", "Microsoft\AddIns", ""})))
        Assert.True(CBool(install.Invoke(Nothing, New Object() {"xlam", "Microsoft\AddIns", "Menu"})))
        Assert.False(CBool(install.Invoke(Nothing, New Object() {"dotm", "Microsoft\Word\STARTUP", "Menu"})))
        Assert.True(IO.File.Exists(IO.Path.Combine(folder, "BrireLorMenu.xlam")))
        Assert.True(CBool(enable.Invoke(Nothing, New Object() {"Excel", "BrireLor.xla", "BrireLorMenu.xlam"})))
        ' PowerPoint adds an add-in file that it does not list yet.
        Assert.False(CBool(enable.Invoke(Nothing, New Object() {"PowerPoint", "BrireLor.ppa", ""})))
        Assert.True(CBool(install.Invoke(Nothing, New Object() {"ppa", "Microsoft\AddIns", ""})))
        Assert.True(CBool(enable.Invoke(Nothing, New Object() {"PowerPoint", "BrireLor.ppa", ""})))
    End Sub

End Class
