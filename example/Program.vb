' The start: does AutoCAD's part and no more. It opens one drawing in the AutoCAD stand-in, loads
' the plug-in DLL named first on the command line as NETLOAD does, runs each command named after
' it and keeps the message loop going while a palette set is open.
Imports System.Reflection
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Runtime

Module Program
    Function Main(args As String()) As Integer
        If args.Length = 0 Then
            Console.WriteLine("Usage: Start.exe PlugIn.dll [COMMAND ...]")
            Return 2
        End If
        Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.Add("acad.dwt")

        ' NETLOAD: each IExtensionApplication is created and initialized; an exception ends the load.
        Dim plugIn = Assembly.LoadFrom(args(0))
        Try
            For Each t In plugIn.GetTypes.Where(Function(x) GetType(IExtensionApplication).IsAssignableFrom(x) AndAlso x.IsClass)
                DirectCast(Activator.CreateInstance(t), IExtensionApplication).Initialize()
            Next
        Catch ex As System.Exception
            Console.WriteLine("Cannot load assembly. Error details: " & ex.Message)
            Return 1
        End Try

        Dim commands = (From t In plugIn.GetTypes
                        From m In t.GetMethods(BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance)
                        Let a = m.GetCustomAttribute(Of CommandMethodAttribute)
                        Where a IsNot Nothing
                        Select a.GlobalName, m).ToDictionary(Function(c) c.GlobalName, Function(c) c.m, StringComparer.OrdinalIgnoreCase)
        For Each name In args.Skip(1)
            Console.WriteLine("Command: " & name)
            Dim method As MethodInfo = Nothing
            If Not commands.TryGetValue(name, method) Then
                Console.WriteLine("Unknown command """ & name.ToUpperInvariant & """.")
                Continue For
            End If
            method.Invoke(If(method.IsStatic, Nothing, Activator.CreateInstance(method.DeclaringType)), Nothing)
        Next

        Dim palette = Application.OpenForms.OfType(Of Autodesk.AutoCAD.Windows.PaletteSet).FirstOrDefault(Function(p) p.Visible)
        If palette IsNot Nothing Then Application.Run(palette)
        Return 0
    End Function
End Module
