' STAND-IN for the RMM host's plug-in loader: like the host, it finds the plug-in's classes by the
' host interfaces they implement and creates one object of each.
Imports System.IO
Imports System.Reflection

Public Module Plugins
    Public Function Load(path As String) As Assembly
        Return Assembly.LoadFrom(System.IO.Path.GetFullPath(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(GetType(Host).Assembly.Location), path)))
    End Function

    ''' <summary>One new object of every public class in the assembly that implements T.</summary>
    Public Function Create(Of T)(asm As Assembly) As List(Of T)
        Dim types As Type()
        Try
            types = asm.GetTypes()
        Catch ex As ReflectionTypeLoadException
            types = ex.Types.Where(Function(x) x IsNot Nothing).ToArray()
        End Try
        Return types.Where(Function(x) x.IsClass AndAlso Not x.IsAbstract AndAlso x.IsPublic AndAlso GetType(T).IsAssignableFrom(x)) _
                    .Select(Function(x) CType(Activator.CreateInstance(x), T)).ToList()
    End Function
End Module
