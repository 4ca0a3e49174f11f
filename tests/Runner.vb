''' <summary>
''' Runs every public method of the modules whose names end in Tests, each from a clean program
''' folder, and closes with the line "N passed, N failed".
''' </summary>
Module Runner
    <STAThread()>
    Function Main(ByVal args As String()) As Integer
        Dim passed As Integer = 0, failed As Integer = 0
        ' The upload's mobile-network probe asks an outside host: a proxy on this machine that
        ' nothing answers keeps it here. Local addresses go direct.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & Ui.FreePort(), True)
        For Each t As Type In GetType(Runner).Assembly.GetTypes()
            If Not t.Name.EndsWith("Tests") Then Continue For
            For Each m As Reflection.MethodInfo In t.GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.DeclaredOnly)
                If args.Length > 0 AndAlso Not (t.Name & "." & m.Name).Contains(args(0)) Then Continue For
                Ui.Reset()
                Try
                    Try
                        m.Invoke(Nothing, Nothing)
                    Finally
                        Ui.Done()
                    End Try
                    passed += 1
                    Console.WriteLine("PASS " & t.Name & "." & m.Name)
                Catch ex As Exception
                    failed += 1
                    Dim inner As Exception = If(TypeOf ex Is Reflection.TargetInvocationException, ex.InnerException, ex)
                    Console.WriteLine("FAIL " & t.Name & "." & m.Name & ": " & inner.ToString())
                End Try
            Next
        Next
        Ui.Reset()
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0 AndAlso passed > 0, 0, 1)
    End Function
End Module
