' Asks part 002 for the time through both proxies, each synchronously and through Begin/End,
' once with seconds and once without.
Imports SimplestWseClientVB.localhost

Module Program

    Sub Main()
        Dim wse As New Service1Wse()
        Dim plain As New Service1()
        For Each showSeconds As Boolean In New Boolean() {True, False}
            Console.WriteLine("Service1Wse.GetTime({0}): {1}", showSeconds, wse.GetTime(showSeconds))
            Console.WriteLine("Service1Wse.BeginGetTime({0}): {1}", showSeconds, wse.EndGetTime(wse.BeginGetTime(showSeconds, Nothing, Nothing)))
            Console.WriteLine("Service1.GetTime({0}): {1}", showSeconds, plain.GetTime(showSeconds))
            Console.WriteLine("Service1.BeginGetTime({0}): {1}", showSeconds, plain.EndGetTime(plain.BeginGetTime(showSeconds, Nothing, Nothing)))
        Next
    End Sub

End Module
