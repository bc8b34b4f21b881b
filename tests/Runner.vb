Imports System.Reflection

''' <summary>
''' Runs every public method of the classes named *Tests, in declaration order, inside a second
''' application domain: it has no entry assembly, so My.Application.Info names ServiceCheck and its
''' folder, as when the program runs. Ends with "N passed, N failed"; an argument runs only the
''' tests whose names contain it.
''' </summary>
Module Runner
    <STAThread>
    Function Main(ByVal args As String()) As Integer
        Dim oDomain As AppDomain = AppDomain.CreateDomain("ServiceCheck", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Dim oSuite As Suite = CType(oDomain.CreateInstanceAndUnwrap(GetType(Suite).Assembly.FullName, GetType(Suite).FullName), Suite)
        Return oSuite.Run(If(args.Length > 0, args(0), ""))
    End Function
End Module

Public Class Suite
    Inherits MarshalByRefObject

    Public Function Run(ByVal sFilter As String) As Integer
        Dim iPassed As Integer = 0
        Dim iFailed As Integer = 0
        For Each oType As Type In GetType(Suite).Assembly.GetTypes.Where(Function(t) t.Name.EndsWith("Tests")).OrderBy(Function(t) t.Name)
            For Each oMethod As MethodInfo In oType.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).OrderBy(Function(m) m.MetadataToken)
                Dim sName As String = oType.Name & "." & oMethod.Name
                If Not sName.Contains(sFilter) Then Continue For
                Dim sFailure As String = Nothing
                Try
                    oMethod.Invoke(Activator.CreateInstance(oType), Nothing)
                Catch ex As TargetInvocationException
                    sFailure = ex.InnerException.Message & vbLf & ex.InnerException.StackTrace
                End Try
                Try
                    Harness.CleanUp()
                Catch ex As Exception
                    If sFailure Is Nothing Then sFailure = ex.Message
                End Try
                If sFailure Is Nothing Then
                    iPassed += 1
                    Console.WriteLine("PASS " & sName)
                Else
                    iFailed += 1
                    Console.WriteLine("FAIL " & sName & ": " & sFailure)
                End If
            Next
        Next
        Console.WriteLine(iPassed & " passed, " & iFailed & " failed")
        Return If(iFailed = 0 And iPassed > 0, 0, 1)
    End Function
End Class
