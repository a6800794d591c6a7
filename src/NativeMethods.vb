''' <summary>
''' Waits as kernel32's Sleep did; this machine has no kernel32.
''' </summary>
Friend Class NativeMethods
    Friend Shared Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
End Class
