' Stand-in for a running Excel session. Built into a native executable named EXCEL (see the
' README); the workbooks it holds open are the files named on its command line, which the Excel
' stand-in reads from /proc. It does nothing but wait until it is ended.
Module Session
    Sub Main()
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub
End Module
