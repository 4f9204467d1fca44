' Stand-in for one member of Visual Basic's run-time library, compiled into the program by
' src/MemCheck.vbproj. Under Mono, My.Application.Info.WorkingSet answers 0 (Mono's
' Environment.WorkingSet is 0), so メモリチェッカー.Net使用容量 would stay "-". Here My.Application's
' Info is shadowed by an AssemblyInfo whose WorkingSet reads the running process's own working set;
' every other member of My.Application and My.Computer stays Visual Basic's own.
Namespace My
    Partial Friend Class MyApplication
        Public Shadows ReadOnly Property Info As ProcessAssemblyInfo = New ProcessAssemblyInfo(GetType(MyApplication).Assembly)
    End Class

    Friend Class ProcessAssemblyInfo
        Inherits Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo

        Public Sub New(ByVal currentAssembly As Reflection.Assembly)
            MyBase.New(currentAssembly)
        End Sub

        Public Shadows ReadOnly Property WorkingSet As Long
            Get
                Using clsProc As Process = Process.GetCurrentProcess()
                    Return clsProc.WorkingSet64
                End Using
            End Get
        End Property
    End Class
End Namespace
