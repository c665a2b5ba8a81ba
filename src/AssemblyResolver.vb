Imports System.Reflection

Friend Module AssemblyResolver

    Public Sub Initialize()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveFromProgramFolder
    End Sub

    'LOADS A REQUESTED ASSEMBLY BY ITS SIMPLE NAME FROM THE PROGRAM'S FOLDER
    Private Function ResolveFromProgramFolder(ByVal sender As Object, ByVal args As ResolveEventArgs) As Assembly
        Dim path As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, New AssemblyName(args.Name).Name & ".dll")
        If IO.File.Exists(path) Then
            Return Assembly.LoadFrom(path)
        End If
        Return Nothing
    End Function

End Module
